Imports System.Reflection

''' <summary>
''' The ICBG program as a user meets it: its start with the shipped files, and its tray menu.
''' Dialogs are modal, so a menu item is clicked after the call returns and the dialog that it
''' opens is found among the open forms and answered on its own thread.
''' </summary>
Public Class ProgramTests

    <Fact>
    Public Sub SubMainStartsTheProgramWhichRegistersICBGAndIsReadyAfterAnAccount()
        Using program As ProgramHarness = ProgramHarness.StartMain()
            Assert.True(program.WaitForOutput("Registered ICBG (Iceberg) "))
            Assert.Contains(": Max Quantity=100; Iceberg Size=1; Use Fixed Price=False; Respect Price Changes=False", program.Output)

            program.Send("account 101 FCM1 Demo")
            Assert.True(program.WaitForLog("Now you can place algorithmic orders..."))
        End Using
    End Sub

    <Fact>
    Public Sub TheShippedPropertiesAreRegisteredByMode()
        Dim expected As String() = {Nothing, _
                                    "Max Quantity=100; Iceberg Min Size=1; Iceberg Max Size=5; Use Fixed Price=False; Respect Price Changes=False", _
                                    "Max Quantity=100; Iceberg Min Size=1; Iceberg Max Size=5; Distance from Market=2; Release Time=5; Payup Time=2; Payup Distance=1; Percentage=10"}
        For mode As Integer = 1 To 2
            Using program As ProgramHarness = ProgramHarness.StartReady(CByte(mode))
                Assert.Contains(": " & expected(mode) & vbLf, program.Output.Replace(vbCrLf, vbLf))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub AboutOpensAndShowLogsAndHelpReportThatThereIsNoViewer()
        Using program As ProgramHarness = ProgramHarness.Start()
            Assert.True(program.WaitForLog("Getting accounts..."))

            ClickMenu(program, "tsmiAbout")
            Dim about As abAbout = WaitForForm(Of abAbout)()
            Answer(about, "btnOK")
            Assert.True(program.WaitFor(Function() about.IsDisposed OrElse Not about.Visible))

            ClickMenu(program, "tsmiShowLogs")
            ClickMenu(program, "tsmiHelp")
            Assert.True(program.WaitFor(Function() program.LogCount("Error" & vbTab & "-" & vbTab) = 2))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurationManagerSavesLogLevelAndModeAndOffersARestart()
        Using program As ProgramHarness = ProgramHarness.Start()
            ' Closing the window after an edit asks whether to save it.
            ClickMenu(program, "tsmiConfigurationManager")
            Dim manager As frmConfigurationManager = WaitForForm(Of frmConfigurationManager)()
            manager.Invoke(Sub() GetStrongTypedControlByName(Of NumericUpDown)(manager, "nudLogFilesCount").Value = 20)
            manager.BeginInvoke(New Action(AddressOf manager.Close))
            AnswerYes(WaitForForm(Of Form)("frmConfigurationManager"))
            AnswerNo(WaitForForm(Of Form)("Need to restart"))
            Assert.True(program.WaitFor(Function() GetAppSettings()("LogFilesCount").Value = "20"))

            ClickMenu(program, "tsmiConfigurationManager")
            manager = WaitForForm(Of frmConfigurationManager)()
            manager.Invoke(Sub()
                               GetStrongTypedControlByName(Of ComboBox)(manager, "cmbLogLevel").SelectedItem = "Warning"
                               GetStrongTypedControlByName(Of ComboBox)(manager, "cmbMode").SelectedIndex = 2
                           End Sub)
            Answer(manager, "btnSave")
            ' Mono reports the save's close as the user's, yet nothing is left to ask about.
            AnswerNo(WaitForForm(Of Form)("Need to restart"))

            Assert.True(program.WaitFor(Function() GetAppSettings()("AOMode").Value = "2"))
            Assert.Equal("Warning", GetAppSettings()("LogLevel").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ProfileManagerSavesChangedDefaultsAsANewInstanceAndOffersARestart()
        ' Short name and instance share four characters, so instances need a shorter name.
        ProgramHarness.InstallShippedFiles()
        UpdateAppSettings("AOShortName", "IC")
        Using program As ProgramHarness = ProgramHarness.Start(False)
            Assert.True(program.WaitForLog("Getting accounts..."))

            ClickMenu(program, "tsmiProfileManager")
            Dim manager As dlgProfileManager = WaitForForm(Of dlgProfileManager)()
            manager.Invoke(Sub()
                               GetStrongTypedControlByName(Of NumericUpDown)(manager, "nudIcebergMaxQuantity").Value = 250
                               GetStrongTypedControlByName(Of NumericUpDown)(manager, "nudInstance").Value = 2
                           End Sub)
            Answer(manager, "btnOK")
            AnswerNo(WaitForForm(Of Form)("Need to restart"))

            Dim saved As AlgorithmicOrderProperties = Deserialize(Of AlgorithmicOrderProperties)(GetXMLFileName(ProgramHarness.ProductName, 2), GetXSDFileName())
            Assert.Equal(2, CInt(saved.Instance))
            Assert.Equal("250", saved.AlgoOrderProperty(0).DefValue)

            ' Closing the window after an edit asks whether to save it.
            ClickMenu(program, "tsmiProfileManager")
            manager = WaitForForm(Of dlgProfileManager)()
            manager.Invoke(Sub() GetStrongTypedControlByName(Of NumericUpDown)(manager, "nudIcebergMaxQuantity").Value = 300)
            manager.BeginInvoke(New Action(AddressOf manager.Close))
            AnswerYes(WaitForForm(Of Form)("dlgProfileManager"))
            AnswerNo(WaitForForm(Of Form)("Need to restart"))
            saved = Deserialize(Of AlgorithmicOrderProperties)(GetXMLFileName(ProgramHarness.ProductName, 2), GetXSDFileName())
            Assert.Equal("300", saved.AlgoOrderProperty(0).DefValue)
            ' The main form keeps its Profile Manager for good; disposed, it no longer owns the
            ' question's box when Mono finalizes that box as the test run ends.
            program.Invoke(Sub() manager.Dispose())
        End Using
    End Sub

    <Fact>
    Public Sub WithTwoCustomPropertiesFilesTheStartAsksWhichInstanceToUse()
        ProgramHarness.InstallShippedFiles()
        Dim instance3 As AlgorithmicOrderProperties = Deserialize(Of AlgorithmicOrderProperties)(GetXMLFileName(ProgramHarness.ProductName), GetXSDFileName())
        instance3.Instance = 3
        Serialize(instance3, GetXMLFileName(ProgramHarness.ProductName, 3))

        Dim choice = Threading.Tasks.Task.Run(Sub()
                                  Dim dlg As dlgSelectConfigInstance = WaitForForm(Of dlgSelectConfigInstance)()
                                  dlg.Invoke(Sub()
                                                 GetStrongTypedControlByName(Of ComboBox)(dlg, "cmbInstances").SelectedItem = "3"
                                                 GetStrongTypedControlByName(Of Button)(dlg, "btnOK").PerformClick()
                                             End Sub)
                              End Sub)
        Using program As ProgramHarness = ProgramHarness.Start(False)
            choice.Wait()
            Assert.True(program.WaitForOutput("Registered ICBG3 (Iceberg 3) "))
        End Using
    End Sub

    <Fact>
    Public Sub CloseAsksWhileAnOrderWorksAndKeepsDontShowAgain()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            program.Send("quote EP 0.25 4999.75 5000 5000", "place 101 EP buy 10 limit 5000")
            Assert.True(program.WaitForLog("id='0001'"))

            ClickMenu(program, "tsmiClose")
            Dim asked As dlgConfirmClose = WaitForForm(Of dlgConfirmClose)()
            Answer(asked, "btnNo")
            ' The next Close must not come while the first question's modal loop still runs.
            Assert.True(program.WaitFor(Function() Not asked.Modal))
            program.Settle()
            Assert.False(program.MainForm.IsDisposed)

            ClickMenu(program, "tsmiClose")
            Dim confirm As dlgConfirmClose = WaitForForm(Of dlgConfirmClose)()
            confirm.Invoke(Sub() GetStrongTypedControlByName(Of CheckBox)(confirm, "cbDontShowAgain").Checked = True)
            Answer(confirm, "btnYes")
            Assert.True(program.WaitFor(Function() program.MainForm.IsDisposed))
            Assert.Equal("false", GetAppSettings()("ShowCloseConfirmationDialog").Value)
        End Using
    End Sub

    <Fact>
    Public Sub AWrongParameterValueIsRefusedAndTheMonitorListsAndCancelsAWorkingOrder()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            program.Send("quote EP 0.25 4999.75 5000 5000", "place 101 EP buy 10 limit 5000 IcebergSize=abc")
            Assert.True(program.WaitForLog("Invalid parameter value: 'Iceberg Size'='abc'."))
            Assert.Contains("Cannot create algorithmic order.", program.Log)

            program.Send("place 101 EP buy 10 limit 5000 IcebergSize=2")
            Assert.True(program.WaitForLog("id='0001'"))
            program.Send("fill 1 2 4999.75")
            Assert.True(program.WaitForOutput("OrderChanged Added #2 "))
            ClickMenu(program, "tsmiMonitor")
            Dim monitor As frmMonitor = WaitForForm(Of frmMonitor)()
            Dim orders As ListView = GetStrongTypedControlByName(Of ListView)(monitor, "lsvOrders")
            monitor.Invoke(Sub()
                               Assert.Equal({"0001"}, orders.Items.Cast(Of ListViewItem).Select(Function(i) i.Name))
                               Assert.True(orders.Columns.ContainsKey("Iceberg Size"))
                               Assert.False(orders.Columns.ContainsKey("Iceberg Min Size"))
                               ' Total Quantity is the order's, not the working slice's.
                               Dim cell = Function(header As String) orders.Items(0).SubItems(orders.Columns.Cast(Of ColumnHeader).First(Function(c) c.Text = header).Index).Text
                               Assert.Equal({"10", "2"}, {cell("Total Quantity"), cell("Filled Quantity")})
                               orders.Items(0).Checked = True
                               GetStrongTypedControlByName(Of Button)(monitor, "btnCancelCheckedOrders").PerformClick()
                               Assert.Equal(0, orders.Items.Count)
                               monitor.Close()
                           End Sub)
            Assert.True(program.WaitForLog("ICBG algorithmic order stopped on account '101' for instrument 'EP': id='0001'"))
        End Using
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' Clicks a tray menu item once a dialog that it opened before has given it back; the click
    ''' runs after this returns, so a dialog that it opens can be answered.
    ''' </summary>
    Private Shared Sub ClickMenu(ByVal program As ProgramHarness, ByVal itemName As String)
        Dim item As ToolStripMenuItem = DirectCast(GetType(frmMainForm).GetProperty(itemName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(program.MainForm), ToolStripMenuItem)
        Assert.True(program.WaitFor(Function() item.Enabled))
        program.MainForm.BeginInvoke(New Action(AddressOf item.PerformClick))
    End Sub

    ''' <summary>
    ''' Waits for an open form of the type (with one of the titles, when given) and returns it once
    ''' its thread has gone idle: Mono lists a form as its Load starts, and keeps closed dialogs.
    ''' </summary>
    Private Shared Function WaitForForm(Of T As Form)(ByVal ParamArray titles As String()) As T
        Dim deadline As DateTime = DateTime.Now.AddSeconds(10), found As T = Nothing
        Do
            Try
                found = Application.OpenForms.Cast(Of Form).ToArray().OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (titles.Length = 0 OrElse titles.Contains(f.Text)))
            Catch ex As InvalidOperationException
            End Try
            If (found Is Nothing) Then Threading.Thread.Sleep(20)
        Loop While found Is Nothing AndAlso DateTime.Now < deadline
        If (found Is Nothing) Then Throw New TimeoutException("No open " & GetType(T).Name & " " & String.Join(", ", titles))

        Dim idle As New Threading.ManualResetEventSlim, onIdle As EventHandler = Nothing
        onIdle = Sub(sender, e)
                     RemoveHandler Application.Idle, onIdle
                     idle.Set()
                 End Sub
        found.Invoke(Sub() AddHandler Application.Idle, onIdle)
        Assert.True(idle.Wait(10000))
        Return found
    End Function

    ''' <summary>Clicks a dialog's button without waiting, since the click may open another dialog.</summary>
    Private Shared Sub Answer(ByVal dialog As Form, ByVal buttonName As String)
        dialog.BeginInvoke(New Action(AddressOf GetStrongTypedControlByName(Of Button)(dialog, buttonName).PerformClick))
    End Sub

    ''' <summary>Answers a message box with No.</summary>
    Private Shared Sub AnswerNo(ByVal box As Form)
        box.BeginInvoke(New Action(AddressOf box.Controls.OfType(Of Button).First(Function(b) b.Text = "No").PerformClick))
    End Sub

    Private Shared Sub AnswerYes(ByVal box As Form)
        box.BeginInvoke(New Action(AddressOf box.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick))
    End Sub

#End Region

End Class
