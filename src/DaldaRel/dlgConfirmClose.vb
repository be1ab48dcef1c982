''' <summary>
''' Asks the user to confirm closing, warning that all active algorithms of the given short name
''' will stop. The constructor stores both names, and Load later uses them to fill the title and
''' message. Clicking Yes returns DialogResult.OK when the don't-show-again box is checked and
''' DialogResult.Yes otherwise, so the caller can tell the two cases apart. Both handlers swallow
''' any exception.
''' </summary>
Public Class dlgConfirmClose
    Friend m_AOShortName As String
    Friend m_ProductName As String


    Public Sub New(ByVal aoShortName As String, ByVal productName As String)
        Me.InitializeComponent()

        m_AOShortName = aoShortName
        m_ProductName = productName
    End Sub

    Private Sub dlgConfirmClose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Relies on the designer title "Close " ending in a space, giving "Close <product
            ' name>?".
            Me.Text = Me.Text + m_ProductName + "?"
            pbQuestion.Image = System.Drawing.SystemIcons.Question.ToBitmap
            lblMessage.Text = String.Format("All active {0} algorithms will stop.{1}Are you sure you want to exit?", m_AOShortName, vbCrLf)
        Catch
            'Stay silent
        End Try
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            If cbDontShowAgain.Checked Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.Yes
            End If
        Catch
            'Stay silent
        End Try
    End Sub

End Class
