''' <summary>
''' Asks which custom-properties file to load when several are found: "default" for
''' "&lt;product&gt; CustomProperties.xml", or the instance number N of
''' "&lt;product&gt; CustomProperties_N.xml".
''' </summary>
Public Class dlgSelectConfigInstance

    Private Sub dlgSelectConfigInstance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The folder and the names follow GetXMLFileName, so each listed instance maps back
            ' to its file.
            Dim folder As String = IO.Path.GetDirectoryName(GetXMLFileName(Application.ProductName)), _
                prefix As String = String.Format("{0} {1}{2}", Application.ProductName, CUSTOM_PROPERTIES_FILE_NAME, UNDERSCORE), _
                instances As New List(Of Integer)

            For Each file_name As String In IO.Directory.GetFiles(folder, prefix & ASTERIX_CHAR & XML_EXTENSION)
                Dim instance As Integer
                ' Only positive numbers name an instance; GetXMLFileName adds no suffix for others.
                If Integer.TryParse(IO.Path.GetFileNameWithoutExtension(file_name).Substring(prefix.Length), instance) AndAlso _
                   (instance > 0) Then instances.Add(instance)
            Next
            instances.Sort()

            With cmbInstances
                .Items.Clear()
                .Items.Add(DEF_PROFILE_NAME)
                For Each instance As Integer In instances
                    .Items.Add(CStr(instance))
                Next
                .SelectedIndex = 0
            End With
        Catch
            'Stay silent
        End Try
    End Sub

End Class
