' Writes timestamped log entries to a file in a logs folder, keeping only messages whose level
' passes the configured filter. Both Log overloads filter by level, swallow every exception, and
' hand off to doLog. doLog holds a lock while it checks the file size, starts a new file through
' createWriter when needed, and writes and flushes the entry. createWriter renames a full file
' with an increasing counter and calls clearOldFiles, which deletes renamed files once more than
' the maximum count exist.
Imports System.IO
Imports System.Text

''' <summary>
''' Represents logger class
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class Logger
#Region "Public Static Functions"
    ''' <summary>
    ''' Trims and lowercases the text, so any input other than "error" or "warning" maps to llInfo.
    ''' </summary>
    Public Shared Function StringToLogLevel(strLogLevel As String) As eLogLevel

        Select Case Trim(strLogLevel).ToLower()
            Case "error"
                Return eLogLevel.llError
            Case "warning"
                Return eLogLevel.llWarning
            Case Else
                Return eLogLevel.llInfo
        End Select
    End Function

    ''' <summary>
    ''' Drops the two-character enum prefix, so llWarning becomes "Warning".
    ''' </summary>
    Public Shared Function LogLevelToString(curLogLevel As eLogLevel) As String
        Return curLogLevel.ToString().Substring(2)
    End Function
#End Region

#Region "Private Members"
    'time constant
    Private Const FILE_DATE_TIME_FORMAT As String = "_yyyy_MM_dd_HHmmss"
    Private Const ENTRY_DATE_TIME_FORMAT As String = "yyyy/MM/dd HH:mm:ss"

    Private ReadOnly m_Level As eLogLevel           'current log level
    Private ReadOnly m_Name As String               'current log name
    Private ReadOnly m_FolderPath As String         'current log folder

    Private ReadOnly m_MaxSize As UInteger         'max size for one file (in bytes)
    Private ReadOnly m_MaxCount As UInteger        'max count of file
    ''' <summary>
    ''' Goes up by one on each rotation and is written into the renamed file's name; clearOldFiles
    ''' compares against it.
    ''' </summary>
    Private m_Counter As UInteger = 0              'file identifier

    Private m_CurrentFilePath As String
    Private m_CurrentStreamWriter As StreamWriter = Nothing

    ''' <summary>
    ''' Serializes doLog, so size checks, rotation and writes from different threads do not
    ''' interleave.
    ''' </summary>
    Private ReadOnly m_LockObject As New Object()
#End Region


    Public Sub New(logLevel As eLogLevel, maxSize As UInteger, maxCount As UInteger)
        ' Derives the name from the hash of the current tick count, so loggers created at
        ' different moments use different file prefixes.
        m_Name = LOG_FILE_PREFIX + Math.Abs(DateTime.Now.Ticks.GetHashCode()).ToString()
        m_Level = logLevel
        m_FolderPath = getLogFolderPath()
        ' Scales maxSize by MULTIPLIER_UNIT; if the product would exceed the UInteger range, the
        ' limit is clamped to UInteger.MaxValue instead.
        m_MaxSize = If(UInteger.MaxValue / MULTIPLIER_UNIT > maxSize, maxSize * MULTIPLIER_UNIT, UInteger.MaxValue)
        m_MaxCount = maxCount
    End Sub

    ''' <summary>
    ''' Deletes this logger's rotated log files, the ones whose names start with m_Name.
    ''' </summary>
    Public Sub ClearLogs()
        Try
            ' The pattern matches only renamed files that carry this logger's name, so files from
            ' other loggers are kept.
            For Each fileName As String In Directory.GetFiles(m_FolderPath, String.Format(LOG_OLD_FILE_NAME_FORMAT, m_Name + "*", ASTERIX_CHAR, LOG_FILE_EXTENSION))
                File.Delete(fileName)
            Next
        Catch
        End Try
    End Sub

    Public Sub Log(level As eLogLevel, message As String)
        Try
            If Not IsValidLevel(level) Then
                Return
            End If

            doLog(level, message)
        Catch
        End Try
    End Sub

    Public Sub Log(level As eLogLevel, format As String, ParamArray args As Object())
        Try
            ' A Nothing argument array drops the message instead of formatting it.
            If Not IsValidLevel(level) OrElse args Is Nothing Then
                Return
            End If

            Dim formattedMessage As New StringBuilder()
            formattedMessage.AppendFormat(format, args)

            doLog(level, formattedMessage.ToString())
        Catch
        End Try
    End Sub

    Public Function IsValidLevel(level As eLogLevel) As Boolean
        ' A message passes when its level's value is not greater than the configured level's.
        Return level <= m_Level
    End Function

    Public ReadOnly Property FolderPath As String
        Get
            Return m_FolderPath
        End Get
    End Property

    Private Sub doLog(logLevel As eLogLevel, message As String)
        SyncLock (m_LockObject)
            Dim recreateWriter As Boolean = False
            If File.Exists(m_CurrentFilePath) Then
                Dim fileInfo As New FileInfo(m_CurrentFilePath)
                ' Compares the limit with the file length plus the message's character count. For
                ' example, with a limit of 1000, a 990-byte file and a 20-character message, 1010
                ' > 1000, so the file rotates first.
                recreateWriter = CLng(m_MaxSize) < (fileInfo.Length + message.Length)
            End If

            ' On the first call the writer is Nothing, so a file is always created before anything
            ' is written.
            If recreateWriter OrElse m_CurrentStreamWriter Is Nothing Then
                createWriter()
            End If
            With m_CurrentStreamWriter
                .WriteLine(LOG_FORMAT, DateTime.Now.ToString(ENTRY_DATE_TIME_FORMAT), logLevel.ToString().Substring(2), message)
                ' AutoFlush is off, so each entry is flushed explicitly to reach the file at once.
                .Flush()
            End With
        End SyncLock
    End Sub

    Private Sub createWriter()
        Try
            If Not Directory.Exists(m_FolderPath) Then
                Directory.CreateDirectory(m_FolderPath)
            End If

            ' On the first call the path is Nothing, File.Exists returns False, and rotation is
            ' skipped.
            If File.Exists(m_CurrentFilePath) Then
                Dim builder As New StringBuilder()
                ' Wraps the counter back to 1 instead of letting it overflow at UInteger.MaxValue.
                If UInteger.MaxValue - m_Counter > 0 Then
                    m_Counter += 1
                Else
                    m_Counter = 1
                End If
                ' The counter is taken Mod Integer.MaxValue so that clearOldFiles can read it back
                ' with Integer.TryParse.
                builder.AppendFormat(LOG_OLD_FILE_NAME_FORMAT, Path.GetFileNameWithoutExtension(m_CurrentFilePath), m_Counter Mod Integer.MaxValue, LOG_FILE_EXTENSION)
                Dim newFilePath As String = Path.Combine(Path.GetDirectoryName(m_CurrentFilePath), builder.ToString())

                If m_CurrentStreamWriter IsNot Nothing Then
                    ' The writer still holds the file open and must be closed before File.Move can
                    ' rename it.
                    m_CurrentStreamWriter.Close()
                End If
                File.Move(m_CurrentFilePath, newFilePath)

                clearOldFiles()
            End If

            ' Names the new file with a timestamp accurate to the second.
            m_CurrentFilePath = Path.Combine(m_FolderPath, getFileName())
            m_CurrentStreamWriter = New StreamWriter(m_CurrentFilePath, True)
            m_CurrentStreamWriter.AutoFlush = False
        Catch
        End Try
    End Sub

    Private Sub clearOldFiles()

        ' Nothing is deleted until at least m_MaxCount rotations have happened; this also keeps
        ' the unsigned subtraction below from going negative.
        If m_Counter < m_MaxCount Then
            Return
        End If

        Try

            Dim builder As New StringBuilder()
            builder.AppendFormat(LOG_OLD_FILE_NAME_FORMAT, m_Name + "*", ASTERIX_CHAR, LOG_FILE_EXTENSION)

            For Each fileName As String In Directory.GetFiles(m_FolderPath, builder.ToString())
                ' The counter is the text between the last open bracket and the last close bracket
                ' in the path.
                Dim counterText As String = fileName.Substring(fileName.LastIndexOf(OPEN_BRACKET) + 1, fileName.LastIndexOf(CLOSE_BRACKET) - fileName.LastIndexOf(OPEN_BRACKET) - 1)
                Dim counter As Integer = Integer.MinValue
                ' Keeps only the newest m_MaxCount files. For example, with a maximum of 5 and the
                ' counter at 7, files numbered 1 and 2 are deleted.
                If Integer.TryParse(counterText, counter) AndAlso counter <= m_Counter - m_MaxCount Then
                    File.Delete(fileName)
                End If
            Next
        Catch
        End Try
    End Sub

    Private Function getFileName() As String
        Return m_Name + DateTime.Now.ToString(FILE_DATE_TIME_FORMAT) + LOG_FILE_EXTENSION
    End Function

    ''' <summary>
    ''' The constructor calls this without an argument, so it returns the logs subfolder of the
    ''' algo-order folder.
    ''' </summary>
    Private Function getLogFolderPath(Optional logLocal As Boolean = False) As String

        If logLocal Then
            Try

                Dim curProductGUID As String = getQUAREVIARegistryKeyAsString(REGISTRY_PATH_PART_SETUP, REGISTRY_KEY_NAME_LAST_PRODUCT_REGISTERED, Nothing)
                Dim curProductName As String = getQUAREVIARegistryKeyAsString(REGISTRY_PATH_PART_GUIDS, curProductGUID, Nothing).ToLower()

                ' Removes the volume separator and turns spaces and directory separators into
                ' underscores, so the name can be used as a registry key part.
                curProductName = curProductName.Replace(CStr(Path.VolumeSeparatorChar), Nothing)
                curProductName = curProductName.Replace(Space(1), UNDERSCORE)
                curProductName = curProductName.Replace(Path.DirectorySeparatorChar, UNDERSCORE)
                Dim tempActivityFolderPath As String = getQUAREVIARegistryKeyAsString(REGISTRY_PATH_PART_PATHS + curProductName, LOG_FILE_EXTENSION.TrimStart(DOT), Nothing)

                ' Only a non-blank, rooted path is accepted; otherwise the default folder is used.
                If Not String.IsNullOrWhiteSpace(tempActivityFolderPath) AndAlso Path.IsPathRooted(tempActivityFolderPath) Then
                    Return tempActivityFolderPath
                End If
            Catch
            End Try
        End If

        Return Path.Combine(modAlgorithmicOrderHelper.GetAlgoOrderFolderPath(), LOGS_FOLDER_NAME)
    End Function

    Private Function getQUAREVIARegistryKeyAsString(folderName As String, keyName As String, Optional defaultValue As Object = Nothing) As String

        Dim registryPath As String = REGISTRY_PATH_HKLM_SOFTWARE
        If Environment.Is64BitOperatingSystem Then
            registryPath = registryPath + REGISTRY_PATH_PART_64X
        End If
        registryPath = registryPath + REGISTRY_PATH_PART_QUAREVIA + folderName

        ' When the value is missing, the Nothing default makes ToString throw, and the caller's
        ' Try falls back to the default folder.
        Return Microsoft.Win32.Registry.GetValue(registryPath, keyName, defaultValue).ToString()
    End Function
End Class
