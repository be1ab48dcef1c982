''' <summary>
''' The files are written to the per-user folder that other tests read; the tests run one at a
''' time (see ProgramHarness).
''' </summary>
Public Class ConfigInstanceTests

    ''' <summary>
    ''' The instance files are written as 10 before 2, so the expected "2" before "10" proves a
    ''' numeric sort; a string sort would give "10" first. "_old" does not parse as a number, so it
    ''' is left out.
    ''' </summary>
    <Fact>
    Public Sub InstanceChoiceListsDefaultAndEachInstanceFile()
        Dim product As String = ProgramHarness.ProductName
        Dim folder As String = IO.Path.GetDirectoryName(GetXMLFileName(product))
        Dim files As String() = {GetXMLFileName(product, 10), GetXMLFileName(product, 2),
                                 IO.Path.Combine(folder, product & " CustomProperties_old.xml")}
        IO.Directory.CreateDirectory(folder)
        Try
            For Each file_name As String In files
                ' The dialog reads only the file names, so empty files are enough.
                IO.File.WriteAllText(file_name, String.Empty)
            Next

            Using dlg As New dlgSelectConfigInstance
                dlg.Show()
                Dim instances As ComboBox = GetStrongTypedControlByName(Of ComboBox)(dlg, "cmbInstances")
                Assert.Equal({"default", "2", "10"}, instances.Items.Cast(Of String)())
                Assert.Equal("default", instances.Text)
            End Using
        Finally
            ' The files are deleted even when the test fails, so later tests reading the same
            ' folder do not see them.
            For Each file_name As String In files
                IO.File.Delete(file_name)
            Next
        End Try
    End Sub

End Class
