Imports System.IO
Imports System.Threading
Imports AlgorithmicOrders

' The program, the per-user files and standard input are shared, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its Sub Main does, on one forms thread kept for the whole test run, with
''' its shipped settings in the per-user folder that the framework computes. Host lines go to the
''' stand-in for the trading client's API through standard input; what the program logged and
''' what the stand-in printed can be read back.
''' </summary>
Public NotInheritable Class ProgramHarness
    Implements IDisposable

#Region " Shared state "

    Private Shared s_FormsThread As Thread
    Private Shared s_Invoker As Control
    Private Shared ReadOnly s_HostLines As New HostLinePipe
    Private Shared ReadOnly s_Output As New StringWriter
    Private Shared ReadOnly s_SyncOutput As TextWriter = TextWriter.Synchronized(s_Output)

    ''' <summary>
    ''' Starts the forms thread once, and points standard input and output at the harness before
    ''' the stand-in starts reading.
    ''' </summary>
    Private Shared Sub EnsureFormsThread()
        If (s_FormsThread IsNot Nothing) Then Return

        Console.SetIn(s_HostLines)
        Console.SetOut(s_SyncOutput)

        Dim ready As New ManualResetEvent(False)
        s_FormsThread = New Thread(Sub()
                                       s_Invoker = New Control
                                       s_Invoker.CreateControl()
                                       ready.Set()
                                       Application.Run()
                                   End Sub)
        s_FormsThread.IsBackground = True
        s_FormsThread.SetApartmentState(ApartmentState.STA)
        s_FormsThread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>
    ''' Empties the program's per-user folder and puts the shipped settings, custom-properties XML
    ''' and XSD there, under the names that the framework computes in this test run.
    ''' </summary>
    Public Shared Sub InstallShippedFiles()
        Dim folder As String = modAlgorithmicOrderHelper.GetAlgoOrderFolderPath()
        If (Directory.Exists(folder)) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(Path.Combine(folder, "CustomProperties"))

        Dim shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings")
        File.Copy(Path.Combine(shipped, "AlgoOrder-ICBG.exe.config"), modAlgorithmicOrderHelper.GetConfigFilePath())
        File.Copy(Path.Combine(shipped, "CustomProperties", "CustomProperties.xsd"), modAlgorithmicOrderHelper.GetXSDFileName())
        File.Copy(Directory.GetFiles(Path.Combine(shipped, "CustomProperties"), "* CustomProperties.xml")(0), modAlgorithmicOrderHelper.GetXMLFileName(ProductName))
    End Sub

    ''' <summary>
    ''' The product name that the framework reads. Without an entry assembly (as under the test
    ''' runner) Mono takes it from the assembly that asks: the framework's.
    ''' </summary>
    Public Shared ReadOnly Property ProductName As String
        Get
            Dim asm As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), GetType(frmMainForm).Assembly)
            Return DirectCast(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyProductAttribute)), Reflection.AssemblyProductAttribute).Product
        End Get
    End Property

    Public Shared ReadOnly Property LogsFolder As String
        Get
            Return Path.Combine(modAlgorithmicOrderHelper.GetAlgoOrderFolderPath(), "Logs")
        End Get
    End Property

#End Region

#Region " The running program "

    Private m_MainForm As frmMainForm
    Private m_OutputStart As Integer

    ''' <summary>
    ''' Installs the shipped files (unless told not to: a test may put its own there first), then
    ''' makes the main form with the program's types, as Sub Main does, and shows it; its Load
    ''' starts the framework and the stand-in.
    ''' </summary>
    Public Shared Function Start(Optional ByVal installFiles As Boolean = True, _
                                 Optional ByVal algorithmicOrderType As Type = Nothing) As ProgramHarness
        EnsureFormsThread()
        If (installFiles) Then InstallShippedFiles()

        Dim harness As New ProgramHarness
        harness.m_OutputStart = s_Output.GetStringBuilder().Length
        harness.Invoke(Sub()
                           harness.m_MainForm = New frmMainForm(GetType(ICBG_WorkingOrders), _
                                                                If(algorithmicOrderType, GetType(ICBG_AlgorithmicOrder)), _
                                                                GetType(ICBG_AlgorithmicOrder.eIcebergType), _
                                                                GetType(dlgProfileManager))
                           modMain.frmMain = harness.m_MainForm
                           harness.m_MainForm.Show()
                       End Sub)
        Return harness
    End Function

    ''' <summary>
    ''' Starts the program through its own Sub Main, on a forms thread of its own that ends when
    ''' the main form closes; the shipped files are installed first.
    ''' </summary>
    Public Shared Function StartMain() As ProgramHarness
        EnsureFormsThread()
        InstallShippedFiles()

        Dim harness As New ProgramHarness
        harness.m_OutputStart = s_Output.GetStringBuilder().Length
        modMain.frmMain = Nothing
        Dim mainThread As New Thread(AddressOf modMain.Main)
        mainThread.IsBackground = True
        mainThread.SetApartmentState(ApartmentState.STA)
        mainThread.Start()
        harness.WaitFor(Function() modMain.frmMain IsNot Nothing AndAlso modMain.frmMain.IsHandleCreated)
        harness.m_MainForm = modMain.frmMain
        Return harness
    End Function

    ''' <summary>
    ''' Starts the program and makes it ready for orders: one account (gateway ID 101) is
    ''' reported, and the log says that algorithmic orders can be placed. The settings' AOMode is
    ''' the given mode.
    ''' </summary>
    Public Shared Function StartReady(Optional ByVal mode As Byte = 0) As ProgramHarness
        InstallShippedFiles()
        modAlgorithmicOrderHelper.UpdateAppSettings("AOMode", CStr(mode))
        Dim harness As ProgramHarness = Start(False)
        harness.Send("account 101 FCM101 Test account")
        If (Not harness.WaitForLog("Now you can place algorithmic orders...")) Then
            Throw New TimeoutException("The program did not get ready:" & vbCrLf & harness.Log)
        End If
        Return harness
    End Function

    Public ReadOnly Property MainForm As frmMainForm
        Get
            Return m_MainForm
        End Get
    End Property

    ''' <summary>The main form's working orders (a private field of the form).</summary>
    Public ReadOnly Property WorkingOrders As QUAREVIAWorkingOrders
        Get
            Return DirectCast(GetType(frmMainForm).GetProperty("m_WorkingOrders", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m_MainForm), QUAREVIAWorkingOrders)
        End Get
    End Property

    ''' <summary>The stand-in that the framework made (a private field of the working orders).</summary>
    Public ReadOnly Property CEL As QUAREVIA.CQGCEL
        Get
            Return DirectCast(GetType(QUAREVIAWorkingOrders).GetProperty("m_CEL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(WorkingOrders), QUAREVIA.CQGCEL)
        End Get
    End Property

    ''' <summary>Sends host lines to the stand-in, as if typed on its standard input.</summary>
    Public Sub Send(ByVal ParamArray lines As String())
        For Each line As String In lines
            s_HostLines.Add(line)
        Next
    End Sub

    ''' <summary>Runs an action on the program's forms thread and waits for it.</summary>
    Public Sub Invoke(ByVal action As Action)
        Invoker.Invoke(action)
    End Sub

    Public Function Invoke(Of T)(ByVal func As Func(Of T)) As T
        Return DirectCast(Invoker.Invoke(func), T)
    End Function

    ''' <summary>The main form while it is up (it may run on a thread of its own), else the forms thread's control.</summary>
    Private ReadOnly Property Invoker As Control
        Get
            Return If(m_MainForm IsNot Nothing AndAlso m_MainForm.IsHandleCreated, DirectCast(m_MainForm, Control), s_Invoker)
        End Get
    End Property

    ''' <summary>
    ''' Waits, while the forms thread runs its message loop, until the condition holds; False
    ''' when it still doesn't after the timeout.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMilliseconds As Integer = 10000) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddMilliseconds(timeoutMilliseconds)
        Do
            If (condition()) Then Return True
            If (DateTime.Now > deadline) Then Return False
            Thread.Sleep(20)
        Loop
    End Function

    Public Function WaitForLog(ByVal text As String, Optional ByVal timeoutMilliseconds As Integer = 10000) As Boolean
        Return WaitFor(Function() Log.Contains(text), timeoutMilliseconds)
    End Function

    Public Function WaitForOutput(ByVal text As String, Optional ByVal timeoutMilliseconds As Integer = 10000) As Boolean
        Return WaitFor(Function() Output.Contains(text), timeoutMilliseconds)
    End Function

    ''' <summary>Waits until the forms thread has handled everything posted to it so far.</summary>
    Public Sub Settle()
        For i As Integer = 1 To 5
            Invoke(Sub() Application.DoEvents())
        Next
    End Sub

    ''' <summary>What the program logged, all log files of the per-user Logs folder in order.</summary>
    Public ReadOnly Property Log As String
        Get
            Dim text As New Text.StringBuilder
            If (Directory.Exists(LogsFolder)) Then
                For Each file As String In Directory.GetFiles(LogsFolder, "*.log").OrderBy(Function(f) IO.File.GetCreationTimeUtc(f))
                    Using reader As New StreamReader(New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
                        text.Append(reader.ReadToEnd())
                    End Using
                Next
            End If
            Return text.ToString()
        End Get
    End Property

    ''' <summary>How many times the text stands in the log.</summary>
    Public Function LogCount(ByVal text As String) As Integer
        Dim logText As String = Log
        Return (logText.Length - logText.Replace(text, "").Length) \ text.Length
    End Function

    ''' <summary>What the stand-in printed on standard output since this program started.</summary>
    Public ReadOnly Property Output As String
        Get
            SyncLock s_SyncOutput
                Return s_Output.GetStringBuilder().ToString(m_OutputStart, s_Output.GetStringBuilder().Length - m_OutputStart)
            End SyncLock
        End Get
    End Property

    ''' <summary>Shuts the framework and the stand-in down and disposes of the form, asking nothing.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If (m_MainForm Is Nothing) Then Return
        ' After ShutDown no order works, so closing asks nothing; closing hides the tray icon.
        Invoke(Sub()
                   WorkingOrders.ShutDown()
                   m_MainForm.Close()
                   m_MainForm.Dispose()
               End Sub)
        m_MainForm = Nothing
    End Sub

#End Region

#Region " Standard input "

    ''' <summary>A standard input whose lines the tests write; reading waits for the next one.</summary>
    Private NotInheritable Class HostLinePipe
        Inherits TextReader

        Private ReadOnly m_Lines As New Concurrent.BlockingCollection(Of String)

        Public Sub Add(ByVal line As String)
            m_Lines.Add(line)
        End Sub

        Public Overrides Function ReadLine() As String
            Return m_Lines.Take()
        End Function
    End Class

#End Region

End Class
