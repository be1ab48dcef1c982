''' <summary>
''' Carries a message to show, with the level it is logged at and where it goes: the log, the
''' tray balloon or both.
''' </summary>
Public Class MessagingEventArgs
    Inherits EventArgs

    Private ReadOnly m_Message As String
    Private ReadOnly m_LogLevel As eLogLevel
    Private ReadOnly m_AccessibilityLevel As eMessageAccessibilityLevel

    Public Sub New(ByVal message As String, ByVal logLevel As eLogLevel, ByVal accessibilityLevel As eMessageAccessibilityLevel)
        m_Message = message
        m_LogLevel = logLevel
        m_AccessibilityLevel = accessibilityLevel
    End Sub

    Public ReadOnly Property Message As String
        Get
            Return m_Message
        End Get
    End Property

    Public ReadOnly Property LogLevel As eLogLevel
        Get
            Return m_LogLevel
        End Get
    End Property

    Public ReadOnly Property AccessibilityLevel As eMessageAccessibilityLevel
        Get
            Return m_AccessibilityLevel
        End Get
    End Property
End Class
