// A stand-in for the trading client's API: it reads the host's events from standard input,
// one a line, on a thread of its own, and hands each line to the started CEL stand-in.
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading;

namespace CELStandIn
{
    /// <summary>One host line split into its word, its plain arguments and its Name=Value arguments.</summary>
    internal sealed class HostLine
    {
        public string Word;
        public List<string> Args = new List<string>();
        public List<KeyValuePair<string, string>> Named = new List<KeyValuePair<string, string>>();

        /// <summary>Splits on blanks; double quotes keep blanks inside a token ("Max Quantity"=5).</summary>
        public static HostLine Parse(string line)
        {
            var tokens = new List<string>();
            var current = new StringBuilder();
            bool quoted = false, any = false;
            foreach (char c in line)
            {
                if (c == '"') { quoted = !quoted; any = true; }
                else if (char.IsWhiteSpace(c) && !quoted)
                {
                    if (any) tokens.Add(current.ToString());
                    current.Clear(); any = false;
                }
                else { current.Append(c); any = true; }
            }
            if (quoted) throw new FormatException("unclosed quote");
            if (any) tokens.Add(current.ToString());
            if (tokens.Count == 0) return null;

            var result = new HostLine { Word = tokens[0].ToLowerInvariant() };
            for (int i = 1; i < tokens.Count; i++)
            {
                int eq = tokens[i].IndexOf('=');
                if (eq > 0) result.Named.Add(new KeyValuePair<string, string>(tokens[i].Substring(0, eq), tokens[i].Substring(eq + 1)));
                else result.Args.Add(tokens[i]);
            }
            return result;
        }

        public string Arg(int index, string name)
        {
            if (index >= Args.Count) throw new FormatException("missing " + name);
            return Args[index];
        }

        /// <summary>The plain arguments from index on, joined by blanks (free text).</summary>
        public string Rest(int index) => index < Args.Count ? string.Join(" ", Args.GetRange(index, Args.Count - index)) : "";
    }

    /// <summary>
    /// Reads standard input on a background thread. Each line goes to the CEL stand-in that was
    /// started last, on the thread that started it; a line it cannot read is reported on standard
    /// error and skipped.
    /// </summary>
    internal static class HostLineReader
    {
        private static readonly object s_Lock = new object();
        private static Thread s_Thread;
        private static CQGCELStandIn s_Target;

        public static void Attach(CQGCELStandIn cel)
        {
            lock (s_Lock)
            {
                s_Target = cel;
                if (s_Thread != null && s_Thread.IsAlive) return;
                s_Thread = new Thread(ReadLines) { IsBackground = true, Name = "CEL stand-in host lines" };
                s_Thread.Start();
            }
        }

        public static void Detach(CQGCELStandIn cel)
        {
            lock (s_Lock) { if (s_Target == cel) s_Target = null; }
        }

        private static void ReadLines()
        {
            // Console.In is read anew for each line, so a reader set with Console.SetIn is used.
            for (string read; (read = Console.In.ReadLine()) != null;)
            {
                string line = read;
                CQGCELStandIn target;
                lock (s_Lock) target = s_Target;
                if (string.IsNullOrWhiteSpace(line)) continue;
                if (target == null) Console.Error.WriteLine("CEL stand-in: not started, line skipped: " + line);
                else target.Post(() => target.HostEvent(line));
            }
        }
    }
}
