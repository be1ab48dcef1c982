Imports System.Text.RegularExpressions

''' <summary>
''' The ICBG order's execution in each mode, placed and filled through host lines typed into the
''' stand-in for the trading client's API.
''' </summary>
Public Class IcebergOrderTests

    ''' <summary>
    ''' The fields are tick 0.25, bid 4999.75, ask 5000.25 and trade 5000. Unfixed buys take the bid
    ''' and sells the ask, and the distances in mode 2 count ticks from the trade.
    ''' </summary>
    Private Const QUOTE As String = "quote EP 0.25 4999.75 5000.25 5000"

#Region " Modes "

    <Fact>
    Public Sub Mode0SlicesByIcebergSizeUntilAllIsFilled()
        Using program As ProgramHarness = ProgramHarness.StartReady(0)
            ' 40% of 5 is 2: slices of 2, 2 and what is left, 1.
            program.Send(QUOTE, "place 101 EP buy 5 limit 4990 IcebergSize=40%")
            ' Each pair gives the child number and its quantity.
            For Each slice In {"1 2", "2 2", "3 1"}
                Dim n As String = slice.Split(" "c)(0), qty As String = slice.Split(" "c)(1)
                ' A child's name is "CO", then the type and order ID, then the child's number
                ' padded to four digits. The format pads only single-digit numbers correctly.
                Assert.True(program.WaitForOutput(String.Format("Added #{0} COICBG0001000{0}-{0} account=101 instrument=EP side=Buy type=Limit qty={1} ", n, qty)), program.Output)
                ' Filling the whole slice lets the next slice be released.
                program.Send(String.Format("fill {0} {1} 4999.75", n, qty))
            Next

            Assert.True(program.WaitForLog("ICBG algorithmic order stopped on account '101' for instrument 'EP': id='0001'"))
            program.Settle()
            ' No further child follows the last slice.
            Assert.Equal(3, Added(program).Count)
        End Using
    End Sub

    <Fact>
    Public Sub Mode1SlicesAreRandomBetweenMinAndMaxSizeUntilAllIsFilled()
        Using program As ProgramHarness = ProgramHarness.StartReady(1)
            program.Send(QUOTE, "place 101 EP sell 20 limit 5010 IcebergMinSize=2 IcebergMaxSize=4")
            Dim filled As Integer = 0, n As Integer = 0
            ' Each loop waits for the next child, reads its quantity from the output and fills it
            ' completely.
            Do While (filled < 20)
                n += 1
                Assert.True(program.WaitFor(Function() Added(program).Count >= n), program.Output)
                Dim qty As Integer = Added(program)(n - 1)
                ' The last slice may be smaller: it takes what is left.
                Assert.InRange(qty, Math.Min(2, 20 - filled), Math.Min(4, 20 - filled))
                program.Send(String.Format("fill {0} {1} 5000.25", n, qty))
                filled += qty
            Loop

            Assert.True(program.WaitForLog("ICBG algorithmic order stopped"))
            ' Every slice keeps the order's sell side.
            Assert.Contains("side=Sell type=Limit", program.Output)
        End Using
    End Sub

    <Fact>
    Public Sub Mode2PaysUpAfterPayupTimeUntilThePercentageIsFilled()
        Using program As ProgramHarness = ProgramHarness.StartReady(2)
            ' A sell 3 ticks above the market (trade 5000), 2 ticks toward it each second.
            program.Send(QUOTE, "place 101 EP sell 4 limit 5010 IcebergMinSize=2 IcebergMaxSize=2 DistanceFromMarket=3 " & _
                                "PayupTime=1 PayupDistance=2 Percentage=50 ReleaseTime=1")
            ' A sell 3 ticks above the 5000 trade: 5000 + 3 × 0.25 = 5000.75.
            Assert.True(program.WaitForOutput("Added #1 COICBG00010001-1 account=101 instrument=EP side=Sell type=Limit qty=2 limit=5000.75 "))
            ' One second later it pays up 2 ticks toward the market: 5000.75 − 0.5 = 5000.25.
            Assert.True(program.WaitForOutput("Changed #1 COICBG00010001-1 account=101 instrument=EP side=Sell type=Limit qty=2 limit=5000.25 "))

            ' Half of the slice filled: the price stays.
            program.Send("fill 1 1 5000.25")
            ' Filling 1 of 2 reaches Percentage=50, so the payup stops.
            Assert.True(program.WaitForOutput("fill=1@5000.25"))
            ' 2.5 seconds covers two more payup periods. Another payup would have moved the price
            ' to 4999.75.
            Threading.Thread.Sleep(2500)
            Assert.DoesNotContain("limit=4999.75", program.Output)
        End Using
    End Sub

    <Fact>
    Public Sub Mode2ReleasesTheNextSliceReleaseTimeAfterAFillUntilAllIsFilled()
        Using program As ProgramHarness = ProgramHarness.StartReady(2)
            program.Send(QUOTE, "place 101 EP buy 4 limit 4990 IcebergMinSize=50% IcebergMaxSize=50% DistanceFromMarket=2 ReleaseTime=1 PayupTime=60")
            ' 50% of 4 gives a slice of 2, bought 2 ticks below the trade: 5000 − 0.5 = 4999.5.
            ' PayupTime=60 keeps the price from moving during the test.
            Assert.True(program.WaitForOutput("Added #1 COICBG00010001-1 account=101 instrument=EP side=Buy type=Limit qty=2 limit=4999.5 "))

            program.Send("fill 1 2 4999.5")
            Assert.True(program.WaitForOutput("fill=2@4999.5"))
            Dim filledAt As DateTime = DateTime.Now
            Assert.True(program.WaitForOutput("Added #2 COICBG00010002-2 account=101 instrument=EP side=Buy type=Limit qty=2 limit=4999.5 "))
            ' ReleaseTime=1 places the next slice about one second after the fill. The range from
            ' 800 to 3000 ms allows for the lines' handling time.
            Assert.InRange((DateTime.Now - filledAt).TotalMilliseconds, 800, 3000)

            program.Send("fill 2 2 4999.5")
            ' Filling the second slice completes all 4, and the order stops.
            Assert.True(program.WaitForLog("ICBG algorithmic order stopped"))
        End Using
    End Sub

    <Fact>
    Public Sub AnOrderAboveMaxQuantityIsRefusedWithoutAChildOrder()
        Using program As ProgramHarness = ProgramHarness.StartReady(0)
            ' The quantity 11 is above MaxQuantity=10.
            program.Send(QUOTE, "place 101 EP buy 11 limit 4990 MaxQuantity=10")
            Assert.True(program.WaitForLog("The order's quantity 11 is above the Max Quantity 10."))
            Assert.Contains("ICBG algorithmic order stopped on account '101' for instrument 'EP': id='0001'", program.Log)
            ' Listing the orders after Settle shows that no child was ever placed.
            program.Send("orders")
            program.Settle()
            Assert.DoesNotContain("COICBG", program.Output)
        End Using
    End Sub

#End Region

#Region " Prices "

    <Fact>
    Public Sub WithoutFixedPriceASliceTakesTheBidToBuyAndTheAskToSellOnceAQuoteCame()
        Using program As ProgramHarness = ProgramHarness.StartReady(0)
            ' No market yet: the slices wait for the first quote.
            program.Send("quote EP 0.25 - - -", "place 101 EP buy 2 limit 4990", "place 101 EP sell 2 stop 4990")
            ' Waiting for order 0002's log line means both orders exist before the test checks
            ' that no child has been placed.
            Assert.True(program.WaitForLog("id='0002'"))
            program.Settle()
            Assert.Empty(Added(program))

            program.Send(QUOTE)
            ' The buy limit takes the bid, 4999.75.
            Assert.True(program.WaitForOutput("COICBG00010001-1 account=101 instrument=EP side=Buy type=Limit qty=1 limit=4999.75 stop=- "))
            ' The sell stop takes the ask, 5000.25, as its stop price.
            Assert.True(program.WaitForOutput("COICBG00020001-2 account=101 instrument=EP side=Sell type=Stop qty=1 limit=- stop=5000.25 "))
        End Using
    End Sub

    <Fact>
    Public Sub WithFixedPriceASliceTakesTheOrdersPrices()
        Using program As ProgramHarness = ProgramHarness.StartReady(1)
            ' With a stop-limit order, 5001 is the stop and 5002 the limit. With a fixed price the
            ' market is ignored, and IcebergMaxSize=1 makes each slice 1.
            program.Send(QUOTE, "place 101 EP buy 2 stoplimit 5001 5002 UseFixedPrice=true IcebergMaxSize=1")
            Assert.True(program.WaitForOutput("COICBG00010001-1 account=101 instrument=EP side=Buy type=StopLimit qty=1 limit=5002 stop=5001 "))
        End Using
    End Sub

    <Fact>
    Public Sub WithRespectPriceChangesAPriceChangedOnASliceCarriesOnToLaterSlices()
        Using program As ProgramHarness = ProgramHarness.StartReady(0)
            program.Send(QUOTE, "place 101 EP buy 3 limit 4990 UseFixedPrice=true RespectPriceChanges=true")
            ' The first slice keeps the order's own price, 4990.
            Assert.True(program.WaitForOutput("COICBG00010001-1 account=101 instrument=EP side=Buy type=Limit qty=1 limit=4990 "))

            ' The trading client moves the working slice.
            program.Invoke(Sub()
                               ' Only the one working slice exists, so only it is moved to 4995.
                               For Each order As QUAREVIA.QUAREVIAOrder In program.CEL.Orders
                                   Dim modify As QUAREVIA.QUAREVIAOrderModify = order.PrepareModify()
                                   modify.Properties(QUAREVIA.eOrderProperty.opLimitPrice).Value = 4995.0
                                   order.Modify(modify)
                               Next
                           End Sub)
            program.Send("fill 1 1 4995")
            ' The next slice keeps the moved 4995 rather than 4990.
            Assert.True(program.WaitForOutput("COICBG00010002-2 account=101 instrument=EP side=Buy type=Limit qty=1 limit=4995 "))
        End Using
    End Sub

#End Region

    ''' <summary>The quantities of the child orders placed so far, in order.</summary>
    Private Shared Function Added(ByVal program As ProgramHarness) As List(Of Integer)
        ' The lazy ".*?" stops at the first " qty=" of each Added line, which captures the child's
        ' quantity in output order.
        Return (From m As Match In Regex.Matches(program.Output, "OrderChanged Added #\d+ \S+ .*? qty=(\d+) ") _
                Select CInt(m.Groups(1).Value)).ToList()
    End Function

End Class
