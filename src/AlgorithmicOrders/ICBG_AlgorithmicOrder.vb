''' <summary>
''' The iceberg algorithmic order: it works the order's quantity as a series of child orders.
''' </summary>
Public Class ICBG_AlgorithmicOrder
    Inherits QUAREVIAAlgorithmicOrder

    ''' <summary>
    ''' The order's modes, 0, 1 and 2; an underscore shows as a space.
    ''' </summary>
    Public Enum eIcebergType As Byte
        Iceberg
        Iceberg_Random_Quantity
        Iceberg_Random_Quantity_Tick_Payup
    End Enum

#Region " Member Variables "

    ''' <summary>
    ''' The custom properties, read by name from Properties; those outside the mode keep these values.
    ''' </summary>
    Private m_MaxQuantity As Double
    Private m_IcebergSize As String, m_IcebergMinSize As String, m_IcebergMaxSize As String
    Private m_DistanceFromMarket As Double, m_PayupDistance As Double, m_Percentage As Double
    Private m_ReleaseTime As Double, m_PayupTime As Double
    Private m_UseFixedPrice As Boolean, m_RespectPriceChanges As Boolean

    ''' <summary>
    ''' The working slice: its GUID, quantity, the filled quantity when it went out and its prices.
    ''' </summary>
    Private m_SliceNumber As Integer
    Private m_SliceGUID As String
    Private m_SliceQuantity As ULong
    Private m_SliceFilledAtStart As ULong
    Private m_SliceLimitPrice As Double?, m_SliceStopPrice As Double?

    ''' <summary>
    ''' Prices that the trading client set on a working slice; with Respect Price Changes later slices take them.
    ''' </summary>
    Private m_ChangedLimitPrice As Double?, m_ChangedStopPrice As Double?

    ''' <summary>
    ''' Set while a slice waits for its first market price.
    ''' </summary>
    Private m_WaitingForQuote As Boolean

    Private WithEvents m_ReleaseTimer As Timer
    Private WithEvents m_PayupTimer As Timer
    Private m_Random As New Random

#End Region

#Region " Hooks "

    Public Overrides Sub AlgorithmicOrderPropertiesDefined()
        MyBase.AlgorithmicOrderPropertiesDefined()

        m_MaxQuantity = Val(GetPropertyValue("Max Quantity"))
        m_IcebergSize = CStr(GetPropertyValue("Iceberg Size"))
        m_IcebergMinSize = CStr(GetPropertyValue("Iceberg Min Size"))
        m_IcebergMaxSize = CStr(GetPropertyValue("Iceberg Max Size"))
        m_DistanceFromMarket = Val(GetPropertyValue("Distance from Market"))
        m_ReleaseTime = Val(GetPropertyValue("Release Time"))
        m_PayupTime = Val(GetPropertyValue("Payup Time"))
        m_PayupDistance = Val(GetPropertyValue("Payup Distance"))
        m_Percentage = Val(GetPropertyValue("Percentage"))
        m_UseFixedPrice = CBool(If(GetPropertyValue("Use Fixed Price"), False))
        m_RespectPriceChanges = CBool(If(GetPropertyValue("Respect Price Changes"), False))
    End Sub

    Public Overrides Sub StartExecution()
        MyBase.StartExecution()

        ' An order above Max Quantity stops before any child order; the exception carries the
        ' message to the framework's message path.
        If (Me.Parameters.Quantity > m_MaxQuantity) Then
            StopExecution()
            Throw New QUAREVIAAlgorithmicOrderException("The order's quantity {0} is above the Max Quantity {1}.", Me.Parameters.Quantity, m_MaxQuantity)
        End If

        m_ReleaseTimer = New Timer
        m_PayupTimer = New Timer

        PlaceSlice()
    End Sub

    Public Overrides Sub StopExecution()
        If (m_ReleaseTimer IsNot Nothing) Then m_ReleaseTimer.Dispose()
        If (m_PayupTimer IsNot Nothing) Then m_PayupTimer.Dispose()
        m_ReleaseTimer = Nothing
        m_PayupTimer = Nothing

        MyBase.StopExecution()
    End Sub

    Public Overrides Sub InstrumentChanged(quarevia_instrument As QUAREVIA.QUAREVIAInstrument, quarevia_quotes As QUAREVIA.QUAREVIAQuotes)
        MyBase.InstrumentChanged(quarevia_instrument, quarevia_quotes)

        ' A slice that waits for a market price goes out with the first quote of its instrument.
        If (m_WaitingForQuote AndAlso Not Me.IsFinal) Then
            Dim instrument As QUAREVIA.QUAREVIAInstrument = GetInstrumentByName(Me.Parameters.InstrumentName)

            If (instrument IsNot Nothing AndAlso instrument.FullName = quarevia_instrument.FullName) Then PlaceSlice()
        End If
    End Sub

    Public Overrides Sub OrderChanged(change_type As QUAREVIA.eChangeType, quarevia_order As QUAREVIA.QUAREVIAOrder, old_properties As QUAREVIA.QUAREVIAOrderProperties, quarevia_fill As QUAREVIA.QUAREVIAFill, quarevia_error As QUAREVIA.QUAREVIAError)
        MyBase.OrderChanged(change_type, quarevia_order, old_properties, quarevia_fill, quarevia_error)

        If (Me.IsFinal OrElse change_type <> QUAREVIA.eChangeType.ctChanged OrElse _
            quarevia_order Is Nothing OrElse quarevia_order.GUID <> m_SliceGUID) Then Return

        ' In modes 0 and 1 the order never changes a slice's price itself, so a new price came
        ' from the trading client.
        If (m_RespectPriceChanges AndAlso Me.Mode < eIcebergType.Iceberg_Random_Quantity_Tick_Payup) Then
            Dim limitPrice As Double? = GetOrderPrice(quarevia_order, QUAREVIA.eOrderProperty.opLimitPrice), _
                stopPrice As Double? = GetOrderPrice(quarevia_order, QUAREVIA.eOrderProperty.opStopPrice)

            If (m_SliceLimitPrice.HasValue AndAlso limitPrice.HasValue AndAlso limitPrice.Value <> m_SliceLimitPrice.Value) Then m_ChangedLimitPrice = limitPrice
            If (m_SliceStopPrice.HasValue AndAlso stopPrice.HasValue AndAlso stopPrice.Value <> m_SliceStopPrice.Value) Then m_ChangedStopPrice = stopPrice
        End If

        If (Me.FilledQuantity - m_SliceFilledAtStart < m_SliceQuantity) Then Return

        ' The slice is filled.
        m_SliceGUID = Nothing
        m_PayupTimer.Stop()

        If (Me.FilledQuantity >= CULng(Me.Parameters.Quantity)) Then
            StopExecution()
        ElseIf (Me.Mode = eIcebergType.Iceberg_Random_Quantity_Tick_Payup) Then
            m_ReleaseTimer.Interval = CInt(SecondsToMilliseconds(m_ReleaseTime))
            m_ReleaseTimer.Start()
        Else
            PlaceSlice()
        End If
    End Sub

    ''' <summary>
    ''' The order's quantity: a child order is only one slice of it.
    ''' </summary>
    Public Overrides Function GetQuantity() As Double
        Return Me.Parameters.Quantity
    End Function

#End Region

#Region " Timers "

    Private Sub m_ReleaseTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_ReleaseTimer.Tick
        Try
            m_ReleaseTimer.Stop()

            If (Not Me.IsFinal) Then PlaceSlice()
        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Sub

    Private Sub m_PayupTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_PayupTimer.Tick
        Try
            If (Me.IsFinal OrElse m_SliceGUID Is Nothing) Then Return

            ' Enough of the slice is filled: its price stays.
            If ((Me.FilledQuantity - m_SliceFilledAtStart) * 100 >= m_Percentage * m_SliceQuantity) Then Return

            Dim instrument As QUAREVIA.QUAREVIAInstrument = GetInstrumentByName(Me.Parameters.InstrumentName), _
                quarevia_order As QUAREVIA.QUAREVIAOrder = GetOrderByGUID(m_SliceGUID)

            If (instrument Is Nothing OrElse quarevia_order Is Nothing) Then Return

            ' Toward the market: a buy goes up, a sell goes down.
            Dim payup As Double = New AlgorithmicOrderPrice(CStr(m_PayupDistance), True).GetCorrectPrice(instrument)
            If (Me.Parameters.Side = QUAREVIA.eOrderSide.osdSell) Then payup = -payup

            m_SliceLimitPrice = m_SliceLimitPrice.Value + payup

            Dim quarevia_modify As QUAREVIA.QUAREVIAOrderModify = quarevia_order.PrepareModify()
            quarevia_modify.Properties(QUAREVIA.eOrderProperty.opLimitPrice).Value = m_SliceLimitPrice.Value
            quarevia_order.Modify(quarevia_modify)
        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Sub

#End Region

#Region " Inner Methods "

    ''' <summary>
    ''' Places the next slice, or waits for the first quote when its price needs the market.
    ''' </summary>
    Private Sub PlaceSlice()
        Dim instrument As QUAREVIA.QUAREVIAInstrument = GetInstrumentByName(Me.Parameters.InstrumentName)
        Dim orderType As QUAREVIA.eOrderType = Me.Parameters.Type
        Dim limitPrice As Double? = Nothing, stopPrice As Double? = Nothing

        m_WaitingForQuote = False

        If (Me.Mode = eIcebergType.Iceberg_Random_Quantity_Tick_Payup) Then
            ' A passive limit order, Distance from Market ticks below the market to buy, above it to sell.
            orderType = QUAREVIA.eOrderType.otLimit

            If (instrument Is Nothing OrElse Not (instrument.Trade.IsValid OrElse instrument.Ask.IsValid OrElse instrument.Bid.IsValid)) Then
                m_WaitingForQuote = True
                Return
            End If

            limitPrice = New AlgorithmicOrderPrice(CStr(m_DistanceFromMarket), True).GetCorrectPrice(instrument, Me.Parameters.Side)
        ElseIf (orderType <> QUAREVIA.eOrderType.otMarket) Then
            Dim price As Double

            If (m_UseFixedPrice) Then
                ' For a stop limit, Price holds the stop and StopLimitPrice the limit.
                price = Me.Parameters.Price
                If (orderType = QUAREVIA.eOrderType.otStopLimit) Then
                    stopPrice = price
                    price = Me.Parameters.StopLimitPrice
                End If
            Else
                ' The market on the order's side: the best bid to buy, the best ask to sell.
                Dim quote As QUAREVIA.QUAREVIAQuote = Nothing
                If (instrument IsNot Nothing) Then quote = TypedIIf(Me.Parameters.Side = QUAREVIA.eOrderSide.osdBuy, instrument.Bid, instrument.Ask)

                If (quote Is Nothing OrElse Not quote.IsValid) Then
                    m_WaitingForQuote = True
                    Return
                End If

                price = quote.Price
                If (orderType = QUAREVIA.eOrderType.otStopLimit) Then stopPrice = price
            End If

            If (orderType = QUAREVIA.eOrderType.otStop) Then stopPrice = price Else limitPrice = price

            If (m_RespectPriceChanges) Then
                If (m_ChangedLimitPrice.HasValue AndAlso limitPrice.HasValue) Then limitPrice = m_ChangedLimitPrice
                If (m_ChangedStopPrice.HasValue AndAlso stopPrice.HasValue) Then stopPrice = m_ChangedStopPrice
            End If
        End If

        m_SliceNumber += 1
        m_SliceQuantity = GetSliceQuantity()
        m_SliceFilledAtStart = Me.FilledQuantity
        m_SliceLimitPrice = limitPrice
        m_SliceStopPrice = stopPrice

        Dim quarevia_order As QUAREVIA.QUAREVIAOrder = Me.CEL.CreateOrderByInstrumentName( _
                orderType, _
                Me.Parameters.InstrumentName, _
                GetAccountByGWID(Me.Parameters.GWAccountID), _
                CInt(m_SliceQuantity), _
                Me.Parameters.Side, _
                If(limitPrice.HasValue, CObj(limitPrice.Value), Nothing), _
                If(stopPrice.HasValue, CObj(stopPrice.Value), Nothing), _
                Me.UENamePrefix & Me.ID & m_SliceNumber.ToString(GetAlgorithmicOrderNumberFormat))

        SetMifidAndDescription(quarevia_order)

        ' The GUID is known before Place, whose order changes come back through OrderChanged.
        m_SliceGUID = quarevia_order.GUID
        Me.OrderGUIDs.Add(m_SliceGUID)

        quarevia_order.Place()

        ' Payup checks run every Payup Time while the slice works.
        If (Me.Mode = eIcebergType.Iceberg_Random_Quantity_Tick_Payup AndAlso m_SliceGUID IsNot Nothing) Then
            m_PayupTimer.Interval = CInt(SecondsToMilliseconds(m_PayupTime))
            m_PayupTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Iceberg Size in mode 0, a random size between Iceberg Min Size and Iceberg Max Size
    ''' otherwise; at least 1 and at most what is left.
    ''' </summary>
    Private Function GetSliceQuantity() As ULong
        Dim total As UInteger = CUInt(Me.Parameters.Quantity), size As Long

        If (Me.Mode = eIcebergType.Iceberg) Then
            size = GetContractsCount(m_IcebergSize, total)
        Else
            Dim minSize As Long = GetContractsCount(m_IcebergMinSize, total), _
                maxSize As Long = GetContractsCount(m_IcebergMaxSize, total)

            size = m_Random.Next(CInt(Math.Min(minSize, maxSize)), CInt(Math.Max(minSize, maxSize)) + 1)
        End If

        Return CULng(Math.Max(1, Math.Min(size, CLng(total - Me.FilledQuantity))))
    End Function

    Private Function GetPropertyValue(ByVal name As String) As Object
        ' Registered names may carry padding spaces.
        For Each property_row As AlgorithmicOrderDisplayProperty In Me.Properties
            If (Trim(property_row.Name) = name) Then Return property_row.Value
        Next

        Return Nothing
    End Function

    Private Function GetOrderPrice(ByVal quarevia_order As QUAREVIA.QUAREVIAOrder, ByVal price_property As QUAREVIA.eOrderProperty) As Double?
        Dim quarevia_property As QUAREVIA.QUAREVIAOrderProperty = quarevia_order.Properties(price_property)

        If (quarevia_property Is Nothing OrElse quarevia_property.Value Is Nothing) Then Return Nothing

        Return CDbl(quarevia_property.Value)
    End Function

#End Region

End Class
