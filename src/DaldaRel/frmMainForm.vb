' Runs a tray-icon host form around a set of working algorithmic orders, with its settings kept in
' the application's appSettings. The constructor builds the working-orders object and optional
' profile manager from the types it is given, and Load then turns the stored settings into
' ConfigurationParameters, creates the Logger and initializes the working orders. Order events
' come back through the WithEvents field and are routed to ProcessMessage for the log and tray
' balloons, or to the monitor window. Tray menu items open dialogs through SafeOpenDialog, which
' writes back changed settings and can offer a restart that passes through CanClose.
Imports System.Configuration

Partial Public Class frmMainForm

    ''' <summary>
    ''' Declared WithEvents so that ShowMessage and AlgorithmicOrdersChanged receive its events
    ''' through their Handles clauses.
    ''' </summary>
    Private WithEvents m_WorkingOrders As QUAREVIAWorkingOrders
    Private m_Logger As Logger

    Private m_Monitor As frmMonitor
    Private m_ConfigurationParameters As ConfigurationParameters
    ''' <summary>
    ''' Settings collection read by GetConfigurationString and written by SetConfigurationString;
    ''' the constructor loads it before anything else reads settings.
    ''' </summary>
    Private m_AppSettings As KeyValueConfigurationCollection

    ''' <summary>
    ''' Type used to create each new order instance when the working orders raise a try-to-add
    ''' change.
    ''' </summary>
    Private m_AlgorithmicOrderType As Type
    Private m_AlgorithmicOrderModeEnum As Type

    ''' <summary>
    ''' Stays Nothing when no profile manager type is passed to the constructor; it is created once
    ''' and reused on every open.
    ''' </summary>
    Private m_ProfileManager As Form


    ''' <summary>
    ''' Sends one message to the logger, the tray balloon, or both, as chosen by the flags in
    ''' accessibilityLevel; any failure here is shown in a message box instead of being raised.
    ''' </summary>
    Public Sub ProcessMessage(ByVal message As String, Optional ByVal logLevel As eLogLevel = eLogLevel.llInfo, _
                              Optional ByVal accessibilityLevel As eMessageAccessibilityLevel = eMessageAccessibilityLevel.malAll,
                              Optional ByVal balloonTipTimeout As Integer = 100)
        Try
            If String.IsNullOrWhiteSpace(message) Then Return

            If ((accessibilityLevel And eMessageAccessibilityLevel.malLogger) = eMessageAccessibilityLevel.malLogger) Then
                ' Line breaks become tabs, so each message is logged as a single line.
                m_Logger.Log(logLevel, message.Replace(vbCrLf, vbTab))
            End If

            If ((accessibilityLevel And eMessageAccessibilityLevel.malSystemTray) = eMessageAccessibilityLevel.malSystemTray) Then

                ' The balloon is skipped when the message level is above BalloonTipLevel in the
                ' enum's ordering; this Return also leaves the method, which is fine because
                ' logging has already run.
                If (m_ConfigurationParameters.BalloonTipLevel < logLevel) Then Return

                Dim toolTipIcon As ToolTipIcon
                Select Case logLevel
                    Case eLogLevel.llError
                        toolTipIcon = ToolTipIcon.Error

                    Case eLogLevel.llWarning
                        toolTipIcon = ToolTipIcon.Warning

                    Case Else
                        toolTipIcon = ToolTipIcon.Info
                End Select

                niTrayIcon.ShowBalloonTip(balloonTipTimeout, Application.ProductName, message, toolTipIcon)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("Failed to process message: {0}", ex.Message), "Error")
        End Try
    End Sub


    ''' <summary>
    ''' The mode byte is stored as its decimal text, for example 3 becomes "3".
    ''' </summary>
    Public Sub SetAppMode(ByVal mode As Byte)
        SetConfigurationString(CONFIG_AO_MODE, CStr(mode))
    End Sub


    Public Sub New(ByVal workingOrdersType As Type,
                   ByVal algorithmicOrderType As Type,
                   Optional ByVal algorithmicOrderModeEnum As Type = Nothing,
                   Optional ByVal profileManagerType As Type = Nothing)

        InitializeComponent()

        ' Settings must be loaded before Load reads them through GetConfigurationString.
        m_AppSettings = GetAppSettings()

        m_WorkingOrders = CreateInstance(Of QUAREVIAWorkingOrders)(workingOrdersType)

        m_AlgorithmicOrderType = algorithmicOrderType
        m_AlgorithmicOrderModeEnum = algorithmicOrderModeEnum

        If (profileManagerType IsNot Nothing) Then
            m_ProfileManager = CreateInstance(Of Form)(profileManagerType)
        End If

        ' The menu entry is shown only when a profile manager type was supplied, so the click
        ' handler is not normally reached with m_ProfileManager being Nothing.
        tsmiProfileManager.Visible = (profileManagerType IsNot Nothing)
    End Sub


    ''' <summary>
    ''' Shows a dialog modally, with its menu item and Restart disabled while it is open; on a Yes
    ''' result it saves whatever the configuration manager or profile manager changed and offers a
    ''' restart.
    ''' </summary>
    Private Sub SafeOpenDialog(ByVal curDialog As Form, ByVal curMenuItem As ToolStripMenuItem)
        If (curDialog.IsAccessible = False) Then
            curMenuItem.Enabled = False
            tsmiRestart.Enabled = False

            If (DialogResult.Yes = curDialog.ShowDialog(Me)) Then
                If (TypeOf (curDialog) Is frmConfigurationManager) Then
                    With m_ConfigurationParameters
                        If (.HasChanges = True) Then
                            ' Names are compared case-sensitively (ignoreCase False), so a change
                            ' only in letter case is still saved; the other values below use the
                            ' case-insensitive default.
                            SetConfigurationString(CONFIG_AO_LONGNAME, .AlgoOrderLongName, False)
                            SetConfigurationString(CONFIG_AO_SHORTNAME, .AlgoOrderShortName, False)
                            SetConfigurationString(CONFIG_AO_MODE, CStr(.AlgoOrderMode))
                            SetConfigurationString(CONFIG_BALLOON_TIP_LEVEL, Logger.LogLevelToString(.BalloonTipLevel))
                            SetConfigurationString(CONFIG_LOG_LEVEL, Logger.LogLevelToString(.LogLevel))
                            SetConfigurationString(CONFIG_LOG_FILE_SIZE, CStr(.LogFileSize))
                            SetConfigurationString(CONFIG_LOG_FILES_COUNT, CStr(.LogFilesCount))

                            If (DialogResult.Yes = MessageBox.Show(String.Format("The current {0} was changed." & vbCrLf & "Do you want to restart the application to apply changes?", "configuration"), _
                                                                   "Need to restart", _
                                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then

                                ' Goes through tsmiRestart_Click, so CanClose still asks for
                                ' confirmation before the restart.
                                tsmiRestart_Click(Me, Nothing)
                            End If
                        End If
                    End With
                ElseIf (curDialog Is m_ProfileManager) Then
                    With CType(m_ProfileManager, ICustomProperties)
                        If (.HasChanges = True) Then
                            ' The edited properties are written to an XML file whose name is built
                            ' from the product name and the properties' Instance value.
                            Serialize(.CustomProperties, _
                                      GetXMLFileName(m_WorkingOrders.AlgoOrderProductName, _
                                      CStr(.CustomProperties.Instance)))

                            If (DialogResult.Yes = MessageBox.Show(String.Format("The current {0} was changed." & vbCrLf & "Do you want to restart the application to apply changes?", "properties"), _
                                                                   "Need to restart", _
                                                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then

                                tsmiRestart_Click(Me, Nothing)
                            End If
                        End If
                    End With
                End If
            End If
        End If

        ' The menu item is enabled again only when IsAccessible is False, and Restart follows the
        ' same state.
        curMenuItem.Enabled = (curDialog.IsAccessible = False)
        tsmiRestart.Enabled = curMenuItem.Enabled
    End Sub


    ''' <summary>
    ''' Returns False only when the confirmation dialog is shown and answered with something other
    ''' than OK or Yes. Any exception gives True; for example, when the setting is empty, CBool("")
    ''' throws, so the application closes without asking.
    ''' </summary>
    Private Function CanClose() As Boolean
        Try
            If CBool(GetConfigurationString(CONFIG_SHOW_CLOSE_CONFIRM_DLG)) AndAlso _
               m_WorkingOrders.Count >= 1 Then

                ' The dialog is shown only when the setting is true and at least one working order
                ' exists.
                Dim answer As DialogResult = New dlgConfirmClose(m_ConfigurationParameters.AlgoOrderShortName, Application.ProductName).ShowDialog(Me)
                If (DialogResult.OK = answer) Then
                    ' The OK button stands for a confirmation that the user doesn't want to display this dialog in the future
                    SetConfigurationString(CONFIG_SHOW_CLOSE_CONFIRM_DLG, Boolean.FalseString.ToLower)
                    Return True

                ElseIf (DialogResult.Yes = answer) Then
                    Return True

                Else
                    Return False
                End If
            End If
        Catch
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Returns an empty string when the key is missing or its value is Nothing, so callers never
    ''' get Nothing.
    ''' </summary>
    Private Function GetConfigurationString(ByVal key As String) As String
        Return If((m_AppSettings(key) IsNot Nothing) AndAlso (m_AppSettings(key).Value IsNot Nothing), m_AppSettings(key).Value, String.Empty)
    End Function


    ''' <summary>
    ''' Adds the key when missing, replaces the value when it differs, and otherwise writes nothing.
    ''' For example, with ignoreCase True, "True" against a stored "true" compares equal, so
    ''' UpdateAppSettings is not called.
    ''' </summary>
    Private Sub SetConfigurationString(ByVal key As String, ByVal value As String, Optional ByVal ignoreCase As Boolean = True)
        Dim needToUpdateAppSettings As Boolean = True

        If (m_AppSettings(key) Is Nothing) Then
            m_AppSettings.Add(New KeyValueConfigurationElement(key, value))
        ElseIf (String.Compare(m_AppSettings(key).Value, value, ignoreCase) <> 0) Then
            m_AppSettings(key).Value = value
        Else
            needToUpdateAppSettings = False
        End If

        If needToUpdateAppSettings Then UpdateAppSettings(key, value)
    End Sub


    ''' <summary>
    ''' Forwards a message event from the working orders; if forwarding fails, the exception text is
    ''' reported as an error.
    ''' </summary>
    Private Sub ShowMessage(ByVal sender As Object, ByVal algoOrderMessage As MessagingEventArgs) Handles m_WorkingOrders.ShowMessage
        Try
            ProcessMessage(algoOrderMessage.Message, algoOrderMessage.LogLevel, algoOrderMessage.AccessibilityLevel)
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub


    ''' <summary>
    ''' A try-to-add change creates and adds a new order from m_AlgorithmicOrderType; every other
    ''' change type updates the monitor once for each ID in the delimited list.
    ''' </summary>
    Private Sub AlgorithmicOrdersChanged(ByVal sender As Object, ByVal changeType As eAlgorithmicOrderChangeType, ByVal algoOrderIDs As String, ByVal algoOrderMessage As MessagingEventArgs) Handles m_WorkingOrders.AlgorithmicOrdersChanged
        Try
            If (algoOrderMessage IsNot Nothing) Then
                ProcessMessage(algoOrderMessage.Message, algoOrderMessage.LogLevel, algoOrderMessage.AccessibilityLevel)
            End If

            If (changeType = eAlgorithmicOrderChangeType.aoctTryToAdd) Then
                m_WorkingOrders.AddNewOrder(CreateInstance(Of QUAREVIAAlgorithmicOrder)(m_AlgorithmicOrderType))
            Else
                ' Updates are skipped while the monitor has never been opened or its handle does
                ' not exist yet, and when no IDs are given.
                If (m_Monitor IsNot Nothing) AndAlso (m_Monitor.IsHandleCreated) AndAlso (Not String.IsNullOrWhiteSpace(algoOrderIDs)) Then
                    For Each id As String In algoOrderIDs.Split(AO_LIST_DELIMITER)
                        m_Monitor.UpdateAlgorithmicOrder(id, changeType, False)
                    Next
                End If
            End If

        Catch ex As QUAREVIAAlgorithmicOrderException
            ' The inner exception's text is added on a new line; ProcessMessage turns that line
            ' break into a tab in the log.
            ProcessMessage(If(ex.InnerException Is Nothing, ex.Message, String.Format("{0}{1}{2}", ex.Message, vbCrLf, ex.InnerException.Message)), eLogLevel.llError)
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the configuration from the stored strings, then the Logger, then initializes the
    ''' working orders. Messages logged before this point have no logger, so ProcessMessage reports
    ''' them in a message box.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            niTrayIcon.Text = Application.ProductName

            m_ConfigurationParameters = New ConfigurationParameters(GetConfigurationString(CONFIG_AO_SHORTNAME),
                                                                    GetConfigurationString(CONFIG_AO_LONGNAME),
                                                                    GetConfigurationString(CONFIG_AO_MODE),
                                                                    GetConfigurationString(CONFIG_BALLOON_TIP_LEVEL),
                                                                    GetConfigurationString(CONFIG_LOG_LEVEL),
                                                                    GetConfigurationString(CONFIG_LOG_FILE_SIZE),
                                                                    GetConfigurationString(CONFIG_LOG_FILES_COUNT),
                                                                    GetConfigurationString(CONFIG_SHOW_CLOSE_CONFIRM_DLG),
                                                                    m_AlgorithmicOrderModeEnum)
            With m_ConfigurationParameters
                cmsTrayIcon.Text = .AlgoOrderShortName

                ' Note: the title should take place between spaces
                tsmiTitle.Text = ALGO_ORDER.TrimStart + .AlgoOrderShortName

                ' Log level, file size and file count are read only here, so changing them takes
                ' effect after a restart, which is why SafeOpenDialog offers one.
                m_Logger = New Logger(.LogLevel, .LogFileSize, .LogFilesCount)

                m_WorkingOrders.Initialize(Application.ProductName, Application.ProductVersion,
                                           .AlgoOrderShortName, .AlgoOrderLongName, .AlgoOrderMode)
            End With

        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub


    ''' <summary>
    ''' Closing by Application (as with Application.Restart after CanClose has passed) goes ahead
    ''' without asking again; task manager, user and shutdown closes go ahead only if CanClose
    ''' agrees, and every other reason is cancelled.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (e.CloseReason = CloseReason.ApplicationExitCall) OrElse _
               (((e.CloseReason = CloseReason.TaskManagerClosing) OrElse (e.CloseReason = CloseReason.UserClosing) OrElse
                 (e.CloseReason = CloseReason.WindowsShutDown)) AndAlso CanClose()) Then

                ' Working orders are shut down before the tray icon is removed.
                m_WorkingOrders.ShutDown()

                ' The icon is hidden, cleared and disposed so that it does not stay in the tray
                ' after exit; setting it to Nothing makes a second close skip this block.
                If niTrayIcon IsNot Nothing Then
                    niTrayIcon.Visible = False
                    niTrayIcon.Icon = Nothing
                    niTrayIcon.Dispose()
                    niTrayIcon = Nothing
                End If
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub


#Region "Tray menu items processing"
    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        Try
            ' The Using block disposes the About dialog after it closes, so each click builds a
            ' new one.
            Using about As New abAbout(My.Application.Info)
                SafeOpenDialog(about, tsmiAbout)
            End Using
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHelp.Click
        Try
            ' Opens the help documentation with the shell's default handler; failures are reported
            ' as errors.
            Process.Start("http://partners.example/docs/AlgoOrders/webframe.htm")
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiShowLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiShowLogs.Click
        Try
            ' Opens the Logger's folder with the shell.
            Process.Start(m_Logger.FolderPath)
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiConfigurationManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiConfigurationManager.Click
        Try
            ' The dialog edits the shared m_ConfigurationParameters, and SafeOpenDialog then
            ' checks its HasChanges to decide what to save.
            Using manager As New frmConfigurationManager(m_ConfigurationParameters)
                SafeOpenDialog(manager, tsmiConfigurationManager)
            End Using
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiProfileManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiProfileManager.Click
        Try
            If (m_ProfileManager Is Nothing) OrElse (m_WorkingOrders.CustomProperties Is Nothing) Then
                ' The exception is caught below and shown as an error message, so a missing
                ' profile manager or missing custom properties only produces a notice.
                Throw New QUAREVIAAlgorithmicOrderException("Profile manager is unavailable.{0}Please check custom properties XML and XSD files and restart the application.", vbCrLf)
            End If

            ' The current short name and custom properties are passed to the manager before every
            ' open, so it always shows the working orders' present values.
            With CType(m_ProfileManager, ICustomProperties)
                .AOShortName = m_WorkingOrders.AlgoOrderShortName
                .CustomProperties = m_WorkingOrders.CustomProperties
            End With

            SafeOpenDialog(m_ProfileManager, tsmiProfileManager)
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMonitor.Click
        Try
            ' The monitor is created once and kept, rather than disposed, so
            ' AlgorithmicOrdersChanged can keep sending it updates.
            If (m_Monitor Is Nothing) Then
                m_Monitor = New frmMonitor(m_WorkingOrders)
            End If
            SafeOpenDialog(m_Monitor, tsmiMonitor)
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRestart.Click
        Try
            ' The restart happens only after the same close confirmation used on exit.
            If CanClose() Then Application.Restart()
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub

    Private Sub tsmiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiClose.Click
        Try
            ' Close raises FormClosing, where CanClose decides whether the form really closes.
            Close()
        Catch ex As Exception
            ProcessMessage(ex.Message, eLogLevel.llError)
        End Try
    End Sub
#End Region

End Class
