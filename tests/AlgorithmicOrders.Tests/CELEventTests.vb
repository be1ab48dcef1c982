''' <summary>
''' The framework's handling of the CEL's events, driven by host lines through the stand-in for
''' the trading client's API.
''' </summary>
Public Class CELEventTests

    ''' <summary>
    ''' Starting ready already logs one "Getting accounts..." and one registration of the Iceberg
    ''' order type. After data down, gateway down and gateway up, only the gateway's return fetches
    ''' the accounts again, which makes two. The registration count staying at one shows that a
    ''' reconnect does not register the order type again.
    ''' </summary>
    <Fact>
    Public Sub ConnectionStatusesAreReportedAndAReconnectOnlyGetsAccounts()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            Assert.Contains("CQGCEL initialization succeeded.", program.Log)
            Assert.Contains("Data Connection is Up", program.Log)
            Assert.Contains("GW Connection is Up", program.Log)

            program.Send("data down", "gw down", "gw up")
            ' WaitFor polls until the second account fetch is logged. The status lines that follow
            ' are read only after that, so they are not raced.
            Assert.True(program.WaitFor(Function() program.LogCount("Getting accounts...") = 2))
            ' A log entry's fields are tab-separated: the level, a dash, then the text. Here the
            ' down notice and the waiting note are joined by one more tab.
            Assert.Contains("Warning" & vbTab & "-" & vbTab & "Data Connection is Down." & vbTab & "Waiting for data connection...", program.Log)
            Assert.Contains("GW Connection is Down, please log on to GW", program.Log)
            Assert.Equal(1, program.LogCount("Registering Iceberg algorithmic order..."))
        End Using
    End Sub

    ''' <summary>
    ''' Codes 102 and 125 get advice appended directly after their description. Any other code, here
    ''' 7, is logged with its description alone.
    ''' </summary>
    <Fact>
    Public Sub DataErrorsGetAdviceOnlyFor102And125()
        Using program As ProgramHarness = ProgramHarness.Start()
            program.Send("error 102 Lost. ", "error 125 No client. ", "error 7 Other.")
            ' Code 7's line is the last one sent. The test relies on the lines being handled in
            ' order, so once it is logged the two earlier entries can be read.
            Assert.True(program.WaitForLog("Data Error - Other."))
            Assert.Contains("Error" & vbTab & "-" & vbTab & "Data Error - Lost.Restart the application.", program.Log)
            Assert.Contains("Data Error - No client.Turn on QUAREVIA Client and restart the application.", program.Log)
            ' No advice follows code 7's text. Without advice, "Other." is never followed by
            ' "Restart".
            Assert.DoesNotContain("Other.Restart", program.Log)
        End Using
    End Sub

    <Fact>
    Public Sub AnIncorrectSymbolIsReported()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            ' The symbol is typed in lower case and reported upper-cased.
            program.Send("place 101 nosuch buy 5 limit 100")
            Assert.True(program.WaitForLog("Incorrect symbol: NOSUCH"))
        End Using
    End Sub

    <Fact>
    Public Sub OrderChangedFindsTheAlgorithmicOrderByUENameAndAnOutsideCancelCancelsIt()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            ' The quote gives EP a 0.25 tick and no bid, ask or trade. The place line then creates
            ' algorithmic order 0001, whose log line the test waits for.
            program.Send("quote EP 0.25 - - -", "place 101 EP buy 10 limit 100")
            Assert.True(program.WaitForLog("id='0001'"))
            Dim changes As New List(Of String)
            ' Every change event is recorded as its change type and IDs, so the sequence of events
            ' can be compared exactly.
            AddHandler program.WorkingOrders.AlgorithmicOrdersChanged, Sub(sender, changeType, ids, message) changes.Add(changeType.ToString() & " " & ids)

            ' Another order type's child, a child of instance 2's order 0001, a child of no
            ' working order, and a child of order 0001.
            Dim foreign As QUAREVIA.QUAREVIAOrder = PlaceChild(program, "XYZ00010001"), _
                otherInstance As QUAREVIA.QUAREVIAOrder = PlaceChild(program, "ICBG200010001"), _
                orphan As QUAREVIA.QUAREVIAOrder = PlaceChild(program, "ICBG00020001"), _
                child As QUAREVIA.QUAREVIAOrder = PlaceChild(program, "ICBG00010001")
            ' The foreign-type, other-instance and orphan children are cancelled from outside. The
            ' orphan's cancel is sent last, so waiting for its Canceled line means all three were
            ' handled.
            program.Send("cancel " & foreign.UEName, "cancel " & otherInstance.UEName, "cancel " & orphan.UEName)
            Assert.True(program.WaitForOutput(orphan.UEName & " account=101 instrument=EP side=Buy type=Limit qty=2 limit=100 stop=- filled=0 status=Canceled"))
            program.Settle()
            ' After Settle has let pending events through, a single update of 0001 is the only
            ' change seen. The three outside cancels stopped no algorithmic order.
            Assert.Equal({"aoctUpdated 0001"}, changes)

            ' Cancelling order 0001's own child from outside stops the whole algorithmic order,
            ' which is reported as aoctRemoved.
            program.Send("cancel " & child.UEName)
            Assert.True(program.WaitForLog("ICBG algorithmic order stopped on account '101' for instrument 'EP': id='0001'"))
            program.Settle()
            Assert.Equal("aoctRemoved 0001", changes.Last())
        End Using
    End Sub

    <Fact>
    Public Sub CancellingAnAlgorithmicOrderCancelsItsChildAsItsOwnCancel()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            program.Send("quote EP 0.25 4999.75 5000 5000", "place 101 EP buy 10 limit 5000 IcebergSize=4")
            Assert.True(program.WaitForOutput("OrderChanged Added #1 COICBG00010001-1"))

            ' Invoke runs the cancel on the program's thread, where WorkingOrders is used.
            program.Invoke(Sub() program.WorkingOrders.Cancel("0001"))
            ' With IcebergSize=4, the one child buys 4 at the bid, 4999.75.
            Assert.True(program.WaitForOutput("OrderChanged Changed #1 COICBG00010001-1 account=101 instrument=EP side=Buy type=Limit qty=4 limit=4999.75 stop=- filled=0 status=Canceled"))
            Dim child As QUAREVIA.QUAREVIAOrder = program.CEL.Orders.Cast(Of QUAREVIA.QUAREVIAOrder)().Single()
            ' The child is flagged with ORDER_CANCELED_FROM_AO_KEY. This marks the cancel as the
            ' algorithmic order's own, unlike the outside cancel above, which stops the order.
            Assert.Equal(True, child(QUAREVIAAlgorithmicOrder.ORDER_CANCELED_FROM_AO_KEY))
        End Using
    End Sub

    <Fact>
    Public Sub AllOrdersCanceledStopsTheOrdersOfItsSideAccountAndInstrument()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            program.Send("quote EP 0.25 - - -", "quote CL 0.01 - - -", _
                         "place 101 EP buy 1 limit 100", "place 101 EP sell 1 limit 100", "place 102 CL buy 1 limit 50")
            ' The orders get IDs in placement order: 0001 is account 101 EP buy, 0002 is 101 EP
            ' sell, and 0003 is 102 CL buy.
            Assert.True(program.WaitForLog("id='0003'"))

            ' Only 0002 is on the sell side.
            program.Send("cancelall side=sell")
            ' Stopped parses the whole log each time, so the counts are cumulative: 1, then 2,
            ' then 3.
            Assert.True(program.WaitFor(Function() Stopped(program).Count = 1))
            Assert.Equal({"0002"}, Stopped(program))

            program.Send("cancelall account=102")
            Assert.True(program.WaitFor(Function() Stopped(program).Count = 2))
            Assert.Equal("0003", Stopped(program).Last())

            ' Of the EP orders, 0002 has already stopped, so only 0001 is left to stop.
            program.Send("cancelall instrument=EP")
            Assert.True(program.WaitFor(Function() Stopped(program).Count = 3))
            Assert.Equal("0001", Stopped(program).Last())
        End Using
    End Sub

    <Fact>
    Public Sub ARejectedChildThatIsPartlyFilledEndsTheOrderWithItsUnfilledRest()
        Using program As ProgramHarness = ProgramHarness.StartReady()
            ' An IcebergSize equal to the quantity, 3, places the whole order as one child.
            program.Send("quote EP 0.25 4999.75 5000 5000", "place 101 EP buy 3 limit 5000 IcebergSize=3")
            Assert.True(program.WaitForOutput("OrderChanged Added #1 "))
            Dim changes As New List(Of String)
            AddHandler program.WorkingOrders.AlgorithmicOrdersChanged, Sub(sender, changeType, ids, message) changes.Add(changeType.ToString() & " " & ids)

            ' 1 filled and 2 rejected: the order no longer works.
            program.Send("fill 1 1 5000", "reject 1")
            Assert.True(program.WaitForOutput("status=RejectGW"))
            program.Settle()
            ' The partial fill raises the update; the reject that follows removes the order.
            Assert.Equal({"aoctUpdated 0001", "aoctRemoved 0001"}, changes)
        End Using
    End Sub

    ''' <summary>A child order placed through the CEL with the given UE name, as an algorithmic order places it.</summary>
    Private Shared Function PlaceChild(ByVal program As ProgramHarness, ByVal ueName As String) As QUAREVIA.QUAREVIAOrder
        ' Invoke runs the creation on the program's thread and hands the placed order back to the
        ' test.
        Return program.Invoke(Function()
                                  ' The arguments are: a limit order on EP, account 101, quantity
                                  ' 2, buy, limit price 100, stop price 0, and the given UE name.
                                  ' Only the UE name differs between the children.
                                  Dim order As QUAREVIA.QUAREVIAOrder = DirectCast(program.CEL, QUAREVIA.ICQGCEL).CreateOrderByInstrumentName( _
                                      QUAREVIA.eOrderType.otLimit, "EP", program.CEL.Accounts(101), 2, QUAREVIA.eOrderSide.osdBuy, 100, 0, ueName)
                                  ' Placing the order makes it appear to the program as an order
                                  ' carrying that UE name.
                                  order.Place()
                                  Return order
                              End Function)
    End Function

    ''' <summary>The IDs of the algorithmic orders that the log says stopped, in order.</summary>
    Private Shared Function Stopped(ByVal program As ProgramHarness) As List(Of String)
        ' Because "." does not match a line break, each match stays within one log entry. The lazy
        ' ".*?" takes the first "id=" on that line, and the matches keep log order.
        Return (From m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(program.Log, "algorithmic order stopped on .*?id='(\d+)'") _
                Select m.Groups(1).Value).ToList()
    End Function

End Class
