''' <summary>
''' The files are written to the per-user folder that other tests read, so this runs alone.
''' </summary>
<CollectionDefinition("Custom properties files", DisableParallelization:=True)>
Public Class CustomPropertiesFilesCollection
End Class

<Collection("Custom properties files")>
Public Class ConfigInstanceTests

    <Fact>
    Public Sub InstanceChoiceListsDefaultAndEachInstanceFile()
        ' Under the test runner there is no entry assembly, so Application.ProductName, read in
        ' DaldaRel, is DaldaRel's product.
        Dim product As String = GetType(dlgSelectConfigInstance).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).
                                Cast(Of Reflection.AssemblyProductAttribute)().First().Product
        Dim folder As String = IO.Path.GetDirectoryName(GetXMLFileName(product))
        Dim files As String() = {GetXMLFileName(product, 10), GetXMLFileName(product, 2),
                                 IO.Path.Combine(folder, product & " CustomProperties_old.xml")}
        IO.Directory.CreateDirectory(folder)
        Try
            For Each file_name As String In files
                IO.File.WriteAllText(file_name, String.Empty)
            Next

            Using dlg As New dlgSelectConfigInstance
                dlg.Show()
                Dim instances As ComboBox = GetStrongTypedControlByName(Of ComboBox)(dlg, "cmbInstances")
                Assert.Equal({"default", "2", "10"}, instances.Items.Cast(Of String)())
                Assert.Equal("default", instances.Text)
            End Using
        Finally
            For Each file_name As String In files
                IO.File.Delete(file_name)
            Next
        End Try
    End Sub

End Class
