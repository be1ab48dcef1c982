''' <summary>
''' The configuration values as the main form reads them from the settings and as the
''' configuration manager changes them.
''' </summary>
Public Class ConfigurationTests

    <Fact>
    Public Sub SettingsStringsAreReadWithDefaultsAndModeNames()
        ' The arguments are mode "x", an empty balloon-tip level, log level "Warning", an empty
        ' file size and files count "many". Each unreadable value falls back: mode to 0,
        ' balloon-tip level to Info, size to 1024 and count to 50.
        Dim params As New ConfigurationParameters("ICBG", "Iceberg", "x", "", "Warning", "", "many", "true",
                                                  GetType(AlgorithmicOrders.ICBG_AlgorithmicOrder.eIcebergType))
        Assert.Equal(0, params.AlgoOrderMode)
        Assert.Equal(eLogLevel.llInfo, params.BalloonTipLevel)
        Assert.Equal(eLogLevel.llWarning, params.LogLevel)
        Assert.Equal(1024UI, params.LogFileSize)
        Assert.Equal(50UI, params.LogFilesCount)
        ' ModeNames holds the names of the given enum's members.
        Assert.Equal({"Iceberg", "Iceberg_Random_Quantity", "Iceberg_Random_Quantity_Tick_Payup"}, params.ModeNames)
        ' Reading the values does not count as a change.
        Assert.False(params.HasChanges)

        ' With readable strings the values are taken as given, and a null enum type leaves
        ' ModeNames null.
        params = New ConfigurationParameters("ICBG", "Iceberg", "2", "Error", "Info", "300", "7", "true", Nothing)
        Assert.Equal({2, 300, 7}, {CInt(params.AlgoOrderMode), CInt(params.LogFileSize), CInt(params.LogFilesCount)})
        Assert.Null(params.ModeNames)
    End Sub

    <Fact>
    Public Sub ConfigurationManagerSaveReportsOnlyRealChanges()
        Dim params As New ConfigurationParameters("ICBG", "Iceberg", "1", "Error", "Info", "512", "5", "true",
                                                  GetType(AlgorithmicOrders.ICBG_AlgorithmicOrder.eIcebergType))
        Using form As New frmConfigurationManager(params)
            form.Show()
            Dim save As Button = GetStrongTypedControlByName(Of Button)(form, "btnSave")

            ' Saving with no edits closes with Ignore and flags nothing.
            save.PerformClick()
            Assert.Equal(DialogResult.Ignore, form.DialogResult)
            Assert.False(params.HasChanges)

            ' Only the file size is changed. Save then answers Yes, takes the new size and keeps
            ' mode 1.
            GetStrongTypedControlByName(Of NumericUpDown)(form, "nudLogFileSize").Value = 2048
            save.PerformClick()
            Assert.Equal(DialogResult.Yes, form.DialogResult)
            Assert.True(params.HasChanges)
            Assert.Equal(2048UI, params.LogFileSize)
            Assert.Equal(1, params.AlgoOrderMode)
        End Using
    End Sub

    <Fact>
    Public Sub TheLogKeepsToTheLevelFileSizeAndFilesCountOfTheSettings()
        ' Installing the shipped files first means the edits below start from the shipped config.
        ProgramHarness.InstallShippedFiles()
        ' A comment under the root element is no setting.
        IO.File.WriteAllText(GetConfigFilePath(), IO.File.ReadAllText(GetConfigFilePath()).Replace("<appSettings>", "<!-- ICBG -->" & vbLf & "<appSettings>"))
        ' The settings are applied after the comment is inserted, so they are written into the
        ' edited file.
        UpdateAppSettings("LogLevel", "Warning")
        UpdateAppSettings("LogFileSize", "1")
        UpdateAppSettings("LogFilesCount", "2")
        Using program As ProgramHarness = ProgramHarness.Start(False)
            ' Sixty entries of 60 bytes rotate a 1 KB file three times; the size check counts the
            ' message alone, and at this length a file stops at 1020 bytes.
            program.Send(Enumerable.Range(1, 60).Select(Function(i) "error 7 Quote feed lost " & i.ToString("00")).ToArray())
            ' The last entry is waited for, so every rotation has happened before the files are
            ' counted.
            Assert.True(program.WaitForLog("Data Error - Quote feed lost 60"))

            Dim files As String() = IO.Directory.GetFiles(ProgramHarness.LogsFolder)
            ' The files are expected to be two rotated files, whose names end in "].log", and one
            ' current file.
            Assert.Equal({2, 1}, {files.Count(Function(f) f.EndsWith("].log")), files.Count(Function(f) Not f.EndsWith("].log"))})
            ' Every file is non-empty and no file exceeds the 1 KB limit.
            Assert.All(files, Sub(f) Assert.InRange(New IO.FileInfo(f).Length, 1L, 1024L))
            ' Level Warning keeps Info entries out of the log.
            Assert.DoesNotContain("Info" & vbTab, program.Log)
        End Using
    End Sub

End Class
