''' <summary>
''' The About dialog: shows the product, version, company, copyright and description of the
''' assembly it is given, and closes with OK.
''' </summary>
Public Class abAbout
    Private m_AssemblyInfo As ApplicationServices.AssemblyInfo


    Public Sub New(ByVal curAssemblyInfo As ApplicationServices.AssemblyInfo)
        Me.InitializeComponent()

        m_AssemblyInfo = curAssemblyInfo
    End Sub

    Private Sub abAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With m_AssemblyInfo
                ' Relies on the designer title "About " ending in a space.
                Me.Text = Me.Text + .ProductName
                lblProductName.Text = .ProductName
                lblVersion.Text = String.Format("Version {0}", .Version.ToString)
                lblCompanyName.Text = .CompanyName
                lblCopyright.Text = .Copyright
                txtDescription.Text = .Description
            End With
        Catch
            'Stay silent
        End Try
    End Sub

End Class
