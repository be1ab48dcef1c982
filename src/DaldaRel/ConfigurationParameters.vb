''' <summary>
''' The settings that the configuration manager shows and edits, read from the settings' raw
''' strings. Setters write straight into this instance; HasChanges tells whether any of them gave
''' a value other than the one loaded.
''' </summary>
Public Class ConfigurationParameters

#Region "Private Members"
    Private m_AlgoOrderShortName As String
    Private m_AlgoOrderLongName As String
    Private m_AlgoOrderMode As Byte
    Private m_BalloonTipLevel As eLogLevel
    Private m_LogLevel As eLogLevel
    Private m_LogFileSize As UInteger
    Private m_LogFilesCount As UInteger
    Private ReadOnly m_ModeNames As String()
    Private m_HasChanges As Boolean = False
#End Region

    ''' <summary>
    ''' An empty or non-numeric mode gives 0, and an empty or non-numeric log file size or count
    ''' gives the module's default. The close confirmation setting is read by the main form on its
    ''' own, so it is not kept here.
    ''' </summary>
    Public Sub New(ByVal aoShortName As String,
                   ByVal aoLongName As String,
                   ByVal aoMode As String,
                   ByVal balloonTipLevel As String,
                   ByVal logLevel As String,
                   ByVal logFileSize As String,
                   ByVal logFilesCount As String,
                   ByVal showCloseConfirmationDialog As String,
                   Optional ByVal algorithmicOrderModeEnum As Type = Nothing)

        m_AlgoOrderShortName = aoShortName
        m_AlgoOrderLongName = aoLongName

        If Not Byte.TryParse(aoMode, m_AlgoOrderMode) Then m_AlgoOrderMode = 0

        m_BalloonTipLevel = Logger.StringToLogLevel(balloonTipLevel)
        m_LogLevel = Logger.StringToLogLevel(logLevel)

        If Not UInteger.TryParse(logFileSize, m_LogFileSize) Then m_LogFileSize = LOG_FILE_SIZE_DEFAULT
        If Not UInteger.TryParse(logFilesCount, m_LogFilesCount) Then m_LogFilesCount = LOG_FILES_COUNT_DEFAULT

        ' Without a mode enum there are no mode names, and the configuration manager hides the
        ' mode.
        If (algorithmicOrderModeEnum IsNot Nothing) Then m_ModeNames = [Enum].GetNames(algorithmicOrderModeEnum)
    End Sub

#Region "Properties"
    Public Property AlgoOrderShortName As String
        Get
            Return m_AlgoOrderShortName
        End Get
        Set(ByVal value As String)
            If (value <> m_AlgoOrderShortName) Then
                m_AlgoOrderShortName = value
                m_HasChanges = True
            End If
        End Set
    End Property

    Public Property AlgoOrderLongName As String
        Get
            Return m_AlgoOrderLongName
        End Get
        Set(ByVal value As String)
            If (value <> m_AlgoOrderLongName) Then
                m_AlgoOrderLongName = value
                m_HasChanges = True
            End If
        End Set
    End Property

    Public Property AlgoOrderMode As Byte
        Get
            Return m_AlgoOrderMode
        End Get
        Set(ByVal value As Byte)
            If (value <> m_AlgoOrderMode) Then
                m_AlgoOrderMode = value
                m_HasChanges = True
            End If
        End Set
    End Property

    Public Property BalloonTipLevel As eLogLevel
        Get
            Return m_BalloonTipLevel
        End Get
        Set(ByVal value As eLogLevel)
            If (value <> m_BalloonTipLevel) Then
                m_BalloonTipLevel = value
                m_HasChanges = True
            End If
        End Set
    End Property

    Public Property LogLevel As eLogLevel
        Get
            Return m_LogLevel
        End Get
        Set(ByVal value As eLogLevel)
            If (value <> m_LogLevel) Then
                m_LogLevel = value
                m_HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' In kilobytes, as the logger takes it.
    ''' </summary>
    Public Property LogFileSize As UInteger
        Get
            Return m_LogFileSize
        End Get
        Set(ByVal value As UInteger)
            If (value <> m_LogFileSize) Then
                m_LogFileSize = value
                m_HasChanges = True
            End If
        End Set
    End Property

    Public Property LogFilesCount As UInteger
        Get
            Return m_LogFilesCount
        End Get
        Set(ByVal value As UInteger)
            If (value <> m_LogFilesCount) Then
                m_LogFilesCount = value
                m_HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The mode enum's names in declared order, so a name's index is its mode; Nothing without a
    ''' mode enum.
    ''' </summary>
    Public ReadOnly Property ModeNames As String()
        Get
            Return m_ModeNames
        End Get
    End Property

    ''' <summary>
    ''' Stays True once set, even if a later setter puts the loaded value back.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return m_HasChanges
        End Get
    End Property
#End Region

End Class
