''' <summary>
''' A Windows form that edits a ConfigurationParameters object passed to its constructor. Load
''' copies the parameters into the text boxes, combo boxes and numeric up-downs. The Save button
''' writes the control values back, then sets DialogResult to Yes or Ignore according to the
''' parameters' HasChanges. When the user closes the form while a control differs from the
''' parameters, the form asks whether to save and, on Yes, runs the same Save handler.
''' </summary>
Public Class frmConfigurationManager

    Private m_ConfigurationParameters As ConfigurationParameters

    '*********************************************************************************

    Private Sub ShowErrorMessage(ByVal errorMessage As String)
        Try
            MessageBox.Show(errorMessage, "Error")
        Catch e As Exception
            Throw
        End Try
    End Sub

    '*********************************************************************************

    Private Sub InitializeLevelCombobox(ByRef curCombobox As ComboBox, ByVal selectedIndex As Integer)
        With curCombobox
            .Items.Clear()
            For Each logLevel As String In [Enum].GetNames(GetType(modConstantsAndEnums.eLogLevel))
                ' Substring(2) drops the first two characters of each eLogLevel name for display.
                ' Because GetNames orders names by value, a list position equals the level value
                ' only when the values run 0, 1, 2 and so on.
                .Items.Add(logLevel.Substring(2))
            Next
            ' The level value is used directly as the list position, and an out-of-range value
            ' throws ArgumentOutOfRangeException, which Load catches.
            .SelectedIndex = selectedIndex
        End With
    End Sub

    '********************************************************************************

    Public Sub New(ByRef curConfigurationParameters As ConfigurationParameters)
        InitializeComponent()
        m_ConfigurationParameters = curConfigurationParameters
    End Sub

    '********************************************************************************

    Private Sub frmConfigurationManager_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            With Me.m_ConfigurationParameters
                'Init controls
                Me.Text = .AlgoOrderShortName & Space(1) & Me.Text
                Me.txtLongName.Text = .AlgoOrderLongName
                Me.txtShortName.Text = .AlgoOrderShortName

                Me.cmbMode.Items.Clear()
                ' With no modes or a single mode, the selector stays hidden and empty, and Save
                ' then stores mode 0.
                Me.lblMode.Visible = (Not .ModeNames Is Nothing AndAlso .ModeNames.Length > 1)
                Me.cmbMode.Visible = Me.lblMode.Visible
                If Me.cmbMode.Visible Then
                    For Each _mode As String In .ModeNames
                        Me.cmbMode.Items.Add(_mode.Replace(UNDERSCORE, Space(1)))
                    Next
                    ' AlgoOrderMode serves as the list index, so it must lie below the number of
                    ' mode names.
                    Me.cmbMode.SelectedIndex = .AlgoOrderMode
                End If

                InitializeLevelCombobox(Me.cmbBalloonTipLevel, .BalloonTipLevel)
                InitializeLevelCombobox(Me.cmbLogLevel, .LogLevel)

                ' Setting Value outside the control's Minimum and Maximum throws, which skips the
                ' lines that follow.
                Me.nudLogFileSize.Value = .LogFileSize
                Me.nudLogFilesCount.Value = .LogFilesCount
            End With
        Catch ex As Exception
            ' After a failure the form still opens, and any controls not yet filled keep their
            ' designer defaults.
            Me.ShowErrorMessage(String.Format("Failed to load configuration manager: {0}", ex.Message))
        End Try
    End Sub

    '*********************************************************************************

    Private Sub frmConfigurationManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' AndAlso short-circuits, so the question is asked only for a user-initiated close
            ' that is not already cancelled and has unsaved differences. Answering No closes the
            ' form without saving.
            If (Me.HasUnsavedChanges() AndAlso _
                CloseReason.UserClosing = e.CloseReason AndAlso _
               Not e.Cancel AndAlso DialogResult.Yes = MessageBox.Show("Do you want to save configuration settings before closing?", Me.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question)) Then
                ' The Save handler ignores its sender and event arguments, so passing Nothing is
                ' harmless.
                Me.btnSave_Click(Me, Nothing)
            End If
        Catch ex As Exception
            Me.ShowErrorMessage(String.Format("Failed to close configuration manager: {0}", ex.Message))
        End Try
    End Sub

    '*********************************************************************************

    ''' <summary>
    ''' Whether Save would change the parameters: a control holds a value other than theirs.
    ''' </summary>
    Private Function HasUnsavedChanges() As Boolean
        With Me.m_ConfigurationParameters
            ' Each control value is converted the same way Save converts it, so an empty mode list
            ' compares as mode 0. A SelectedIndex of -1 would make CByte throw an
            ' OverflowException.
            Return Me.txtLongName.Text <> .AlgoOrderLongName OrElse Me.txtShortName.Text <> .AlgoOrderShortName OrElse _
                   CByte(IIf(Me.cmbMode.Items.Count > 0, Me.cmbMode.SelectedIndex, 0)) <> .AlgoOrderMode OrElse _
                   Logger.StringToLogLevel(Me.cmbBalloonTipLevel.Text) <> .BalloonTipLevel OrElse _
                   Logger.StringToLogLevel(Me.cmbLogLevel.Text) <> .LogLevel OrElse _
                   Me.nudLogFileSize.Value <> .LogFileSize OrElse Me.nudLogFilesCount.Value <> .LogFilesCount
        End With
    End Function

    '*********************************************************************************

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            With Me.m_ConfigurationParameters
                .AlgoOrderLongName = Me.txtLongName.Text
                .AlgoOrderShortName = Me.txtShortName.Text
                .AlgoOrderMode = CByte(IIf(Me.cmbMode.Items.Count > 0, Me.cmbMode.SelectedIndex, 0))
                .BalloonTipLevel = Logger.StringToLogLevel(Me.cmbBalloonTipLevel.Text)
                .LogLevel = Logger.StringToLogLevel(Me.cmbLogLevel.Text)
                .LogFileSize = Me.nudLogFileSize.Value
                .LogFilesCount = Me.nudLogFilesCount.Value

                ' HasChanges is decided by the parameters object itself. DialogResult tells the
                ' caller whether anything changed.
                If .HasChanges Then
                    Me.DialogResult = DialogResult.Yes
                Else
                    Me.DialogResult = DialogResult.Ignore
                End If
            End With
        Catch ex As Exception
            ' Properties assigned before the failure keep their new values, and DialogResult is
            ' left unset.
            Me.ShowErrorMessage(String.Format("Failed to save configuration changes: {0}", ex.Message))
        End Try
    End Sub

End Class
