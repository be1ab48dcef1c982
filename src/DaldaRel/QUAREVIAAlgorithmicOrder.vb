''' <summary>
''' Base for algorithmic orders. Subclasses override the hooks, and overrides should call the base
''' versions so the price, quantity and lookup state below stays current.
''' </summary>
Public MustInherit Class QUAREVIAAlgorithmicOrder
    Public Const ORDER_CANCELED_FROM_AO_KEY = "OrderCanceledFromAO"
    Public Event AlgorithmicOrderStopped As EventHandler(Of AlgorithmicOrderStoppedEventArgs)
    Public Event ShowMessage(ByVal sender As Object, ByVal algoOrderMessage As MessagingEventArgs)
    Private m_CEL As QUAREVIA.CQGCEL
    Private m_FilledQuantity As ULong
    Private m_FinalizedQuantity As ULong
    Private m_ID As String
    Private m_IsFinal As Boolean
    Private m_Mode As Byte
    Private m_OrderGUIDs As ArrayList
    Private m_CustomProperties As AlgorithmicOrderProperties
    Private m_AlgoOrderParams As QUAREVIA.QUAREVIAAlgorithmicOrderParameters
    Private m_AlgoOrderProps As IList(Of AlgorithmicOrderDisplayProperty)
    Private m_AlgoOrderTypeGUID As String
    ''' <summary>
    ''' An order counts as working from creation until StopExecution sets it to finished.
    ''' </summary>
    Private m_Status As eAlgorithmicOrderStatus = eAlgorithmicOrderStatus.aosWorking
    Private m_UENamePrefix As String
    Private m_SymbolNameToInstrumentFullName As New Dictionary(Of String, String)
    Private m_ShowInMonitorCustomProperties As New Dictionary(Of String, String)
    Private m_InstrumentNameToStrategyDefinitionID As New Dictionary(Of String, String)
    Private m_UsesFlags As eAlgorithmicOrderUsesFlags
    Private m_LiquidateOnCancel As Boolean
    Private m_LiquidationQuantity As UInteger = 0
    Private m_AODescriptiveName As String
    Private m_AOShortName As String
    Private _miFidAlgoOrderId As String
    Private m_IsEUREXAutoTraderRegulatorySupportInternal As Boolean
    ''' <summary>
    ''' Nothing means no price is known yet. The display price getters then return "N/A".
    ''' </summary>
    Private m_AlgoOrderCurrentLimitOrStopLimitPrice As Double? = Nothing
    Private m_AlgoOrderCurrentStopPrice As Double? = Nothing
    Private m_AlgoOrderCurrentQuantity As Integer


    ''' <summary>
    ''' Call this method to execute the Algorithmic Order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub StartExecution()
        ' Parameters must be assigned before this call. Only synthetic strategy expressions need a
        ' definition request. Plain instruments pass straight through.
        If IsSyntheticStrategyExpression(Me.Parameters.InstrumentName) Then
            ' Bitmask test: the flag is supported only when the AND gives back the flag itself.
            ' The flag comes from the UsesFlags property.
            If eAlgorithmicOrderUsesFlags.aoufStrategyDefinition = (m_UsesFlags And eAlgorithmicOrderUsesFlags.aoufStrategyDefinition) Then
                ' We handle request for strategy definitions.
                m_CEL.DefineStrategy(Me.Parameters.InstrumentName)
            Else
                ' AO does not support synthetic strategies
                Throw New QUAREVIAAlgorithmicOrderException("This algorithmic order type does not support synthetic strategies.")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Call this method to stop the Algorithmic Order .
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub StopExecution()
        ' State is set before the event is raised, so handlers already see IsFinal = True and a
        ' finished status.
        Me.m_IsFinal = True
        m_Status = eAlgorithmicOrderStatus.aosFinished
        Dim ev As New AlgorithmicOrderStoppedEventArgs
        ev.OrderID = m_ID
        RaiseEvent AlgorithmicOrderStopped(Me, ev)
    End Sub
    ''' <summary>
    ''' Override this method to act when order params changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub AlgorithmicOrderParametersDefined()
        ' For stop-limit, Price holds the stop and StopLimitPrice holds the limit. For any other
        ' order type both prices keep their earlier values.
        Select Case Me.Parameters.Type
            Case QUAREVIA.eOrderType.otLimit
                m_AlgoOrderCurrentLimitOrStopLimitPrice = Me.Parameters.Price
            Case QUAREVIA.eOrderType.otStop
                m_AlgoOrderCurrentStopPrice = Me.Parameters.Price
            Case QUAREVIA.eOrderType.otStopLimit
                m_AlgoOrderCurrentLimitOrStopLimitPrice = Me.Parameters.StopLimitPrice
                m_AlgoOrderCurrentStopPrice = Me.Parameters.Price
        End Select
        ' Quantity is always copied, whatever the order type.
        m_AlgoOrderCurrentQuantity = Me.Parameters.Quantity
    End Sub
    ''' <summary>
    ''' Override this method to act when the order's properties are set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub AlgorithmicOrderPropertiesDefined()
    End Sub
    ''' <summary>
    ''' Override this method to act on new instrument subscription.
    ''' </summary>
    ''' <param name="quarevia_symbol"></param>
    ''' <param name="quarevia_instrument"></param>
    ''' <remarks></remarks>
    Public Overridable Sub InstrumentSubscribed(quarevia_symbol As String, quarevia_instrument As QUAREVIA.QUAREVIAInstrument)
        ' Records the full name so GetInstrumentByName can resolve the short symbol later. The
        ' first mapping for a symbol wins and later duplicates are ignored.
        Dim map = Me.m_SymbolNameToInstrumentFullName
        If Not map.ContainsKey(quarevia_symbol) Then
            map.Add(quarevia_symbol, quarevia_instrument.FullName)
        End If
    End Sub
    ''' <summary>
    ''' Override this method to act when instrument changed.
    ''' </summary>
    ''' <param name="quarevia_instrument"></param>
    ''' <param name="quarevia_quotes"></param>
    ''' <remarks></remarks>
    Public Overridable Sub InstrumentChanged(quarevia_instrument As QUAREVIA.QUAREVIAInstrument, quarevia_quotes As QUAREVIA.QUAREVIAQuotes)
    End Sub
    ''' <summary>
    ''' Override this method to act on incorect symbol request
    ''' </summary>
    ''' <param name="symbol"></param>
    ''' <remarks></remarks>
    Public Overridable Sub IncorrectSymbolReceived(symbol As String)
    End Sub
    ''' <summary>
    ''' Override this method to act when depth quotes changed.
    ''' </summary>
    ''' <param name="quarevia_instrument"></param>
    ''' <param name="prev_asks"></param>
    ''' <param name="prev_bids"></param>
    ''' <remarks></remarks>
    Public Overridable Sub InstrumentDOMChanged(quarevia_instrument As QUAREVIA.QUAREVIAInstrument, prev_asks As QUAREVIA.CQGDOMQuotes, prev_bids As QUAREVIA.CQGDOMQuotes)
    End Sub
    ''' <summary>
    ''' Override this method to act when order state changed from CEL side.
    ''' </summary>
    ''' <param name="change_type"></param>
    ''' <param name="quarevia_order"></param>
    ''' <param name="old_properties"></param>
    ''' <param name="quarevia_fill"></param>
    ''' <param name="quarevia_error"></param>
    ''' <remarks></remarks>
    Public Overridable Sub OrderChanged(change_type As QUAREVIA.eChangeType, quarevia_order As QUAREVIA.QUAREVIAOrder, old_properties As QUAREVIA.QUAREVIAOrderProperties, quarevia_fill As QUAREVIA.QUAREVIAFill, quarevia_error As QUAREVIA.QUAREVIAError)
        ' Only ctChanged events with an order refresh the current prices and quantity. Other
        ' change types and a Nothing order leave them as they are.
        If change_type = QUAREVIA.eChangeType.ctChanged AndAlso quarevia_order IsNot Nothing Then
            Me.UpdateParameters(quarevia_order)
        End If
    End Sub
    ''' <summary>
    ''' Override this method to act when Synthetic Strategy resolved.
    ''' </summary>
    ''' <param name="quarevia_strategy_definition"></param>
    ''' <remarks></remarks>
    Public Overridable Sub StrategyDefinitionResolved(quarevia_strategy_definition As QUAREVIA.QUAREVIAStrategyDefinition)
        ' Keyed by the request string, the same expression passed to DefineStrategy, so
        ' GetStrategyDefinitionByInstrumentName can find it. The first resolution wins.
        Dim map = Me.m_InstrumentNameToStrategyDefinitionID
        If Not map.ContainsKey(quarevia_strategy_definition.RequestString) Then
            map.Add(quarevia_strategy_definition.RequestString, quarevia_strategy_definition.Id)
        End If
    End Sub

    ''' <summary>
    ''' Sets Finalized Quantity of the QUAREVIAOrder
    ''' </summary>
    ''' <param name="quareviaOrder">The order of which the quantity will be retrieved</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetFinalizedQuantity(quareviaOrder As QUAREVIA.QUAREVIAOrder)
        If quareviaOrder IsNot Nothing Then
            ' Adds the order's unfilled quantity to the running total, since its fills are
            ' already counted. Passing the same order twice counts it twice.
            m_FinalizedQuantity += CType(quareviaOrder.Quantity - quareviaOrder.FilledQuantity, UInteger)
        End If
    End Sub

    ''' <summary>
    ''' Sets Filled Quantity of the QUAREVIAOrder
    ''' </summary>
    ''' <param name="quareviaFill">The fill of which the quantity will be retrieved</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetFilledQuantity(quareviaFill As QUAREVIA.QUAREVIAFill)
        If quareviaFill IsNot Nothing Then
            ' Adds only the last fill's quantity, so call this once per fill.
            m_FilledQuantity += quareviaFill(QUAREVIA.eFillColumn.fcLastQty)
        End If
    End Sub

    ''' <summary>
    ''' A property that is absent (Nothing) leaves the matching current value unchanged. Only
    ''' reported values overwrite it.
    ''' </summary>
    Protected Overridable Sub UpdateParameters(quarevia_order As QUAREVIA.QUAREVIAOrder)
        Dim limitPriceProperty = quarevia_order.Properties(QUAREVIA.eOrderProperty.opLimitPrice)
        If limitPriceProperty IsNot Nothing Then
            Me.m_AlgoOrderCurrentLimitOrStopLimitPrice = CType(limitPriceProperty.Value, Double)
        End If
        Dim stopPriceProperty = quarevia_order.Properties(QUAREVIA.eOrderProperty.opStopPrice)
        If stopPriceProperty IsNot Nothing Then
            Me.m_AlgoOrderCurrentStopPrice = CType(stopPriceProperty.Value, Double)
        End If
        Dim quantityProperty = quarevia_order.Properties(QUAREVIA.eOrderProperty.opQuantity)
        If quantityProperty IsNot Nothing Then
            Me.m_AlgoOrderCurrentQuantity = CType(quantityProperty.Value, Integer)
        End If
    End Sub

    ''' <summary>
    ''' The display price getters use this to decide which prices apply.
    ''' </summary>
    Protected Overridable Function GetInitialOrderType() As QUAREVIA.eOrderType
        Return Me.Parameters.Type
    End Function

    ''' <summary>
    ''' Returns the current quantity, which order changes may have modified, not necessarily the
    ''' quantity in Parameters.
    ''' </summary>
    Public Overridable Function GetQuantity() As Double
        Return Me.m_AlgoOrderCurrentQuantity
    End Function

    ''' <summary>
    ''' Any failure, including an unknown ID, yields Nothing instead of an exception.
    ''' </summary>
    Public Function GetAccountByGWID(accountGWID As Integer) As QUAREVIA.QUAREVIAAccount
        Try
            Return Me.m_CEL.Accounts(accountGWID)
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Use this method to get QUAREVIAInstrument.
    ''' </summary>
    ''' <param name="instrumentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInstrumentByName(instrumentName As String) As QUAREVIA.QUAREVIAInstrument
        Dim quarevia_instr As QUAREVIA.QUAREVIAInstrument = Nothing
        Try
            ' Tries the name as given first. If that finds nothing, it falls back to the full name
            ' recorded in InstrumentSubscribed.
            quarevia_instr = Me.m_CEL.Instruments(instrumentName)
            If quarevia_instr Is Nothing AndAlso Me.m_SymbolNameToInstrumentFullName.ContainsKey(instrumentName) Then
                quarevia_instr = Me.m_CEL.Instruments(Me.m_SymbolNameToInstrumentFullName(instrumentName))
            End If
        Catch
        End Try
        ' Nothing when neither lookup succeeds or a lookup throws.
        Return quarevia_instr
    End Function
    ''' <summary>
    ''' Use this method to get QUAREVIAOrder object.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOrderByGUID(orderGUID As String) As QUAREVIA.QUAREVIAOrder
        Try
            Return Me.m_CEL.Orders.ItemByGuid(orderGUID)
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Use this method to cancel an order of the algo order. The order is marked first, so the
    ''' working orders can tell this cancel from one made elsewhere. Nothing does nothing.
    ''' </summary>
    ''' <param name="quarevia_order"></param>
    ''' <remarks></remarks>
    Public Sub CancelOrder(quarevia_order As QUAREVIA.QUAREVIAOrder)
        If quarevia_order IsNot Nothing Then
            quarevia_order.Item(ORDER_CANCELED_FROM_AO_KEY) = True
            quarevia_order.Cancel()
        End If
    End Sub
    ''' <summary>
    ''' Use this method to get Synthetic Strategy object.
    ''' </summary>
    ''' <param name="instrumentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStrategyDefinitionByInstrumentName(instrumentName As String) As QUAREVIA.QUAREVIAStrategyDefinition
        Try
            ' An unresolved name makes the dictionary lookup throw, which is caught and gives
            ' Nothing.
            Return Me.m_CEL.AllStrategyDefinitions.Item(Me.m_InstrumentNameToStrategyDefinitionID(instrumentName))
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Use this method to check is synthetic strategy created and resolved for the specified instrument.
    ''' </summary>
    ''' <param name="instrumentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSyntheticStrategyOK(instrumentName As String) As Boolean
        ' True for ordinary instruments. For a synthetic expression it is true only once
        ' StrategyDefinitionResolved has stored its definition.
        Return (Not IsSyntheticStrategyExpression(instrumentName) OrElse Not GetStrategyDefinitionByInstrumentName(instrumentName) Is Nothing)
    End Function

    Public Sub SetMifidAndDescription(quarevia_order As QUAREVIA.QUAREVIAOrder)
        ' Does nothing unless CEL is a QUAREVIAAlgoSupplier.
        Dim client As QUAREVIAAlgoSupplier.QUAREVIAAlgoSupplier = TryCast(CEL, QUAREVIAAlgoSupplier.QUAREVIAAlgoSupplier)
        If Not client Is Nothing Then
            If m_IsEUREXAutoTraderRegulatorySupportInternal Then
                ' The descriptive name is attached only when the Eurex regulatory flag is set.
                client.SetOrderAlgoDescription(quarevia_order, m_AODescriptiveName)
            End If
            ' A null or empty MiFID ID leaves the order untouched.
            If Not String.IsNullOrEmpty(_miFidAlgoOrderId) Then
                client.SetOrderMiFIDAlgorithmID(quarevia_order, _miFidAlgoOrderId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The main entry point to QUAREVIA API.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CEL As QUAREVIA.CQGCEL
        Get
            Return Me.m_CEL
        End Get
        Set(value As QUAREVIA.CQGCEL)
            Me.m_CEL = value
        End Set
    End Property
    ''' <summary>
    ''' Read only value. Indicates the total quantities which are filled in all orders.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FilledQuantity As ULong
        Get
            Return Me.m_FilledQuantity
        End Get
    End Property
    ''' <summary>
    ''' Read only value. Indicates the total quantities which are canceled in all orders.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FinalizedQuantity As ULong
        Get
            Return Me.m_FinalizedQuantity
        End Get
    End Property
    ''' <summary>
    ''' Identifier of the algo order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ID As String
        Get
            Return Me.m_ID
        End Get
        Set(value As String)
            Me.m_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Final status of the algo order or not.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsFinal As Boolean
        Get
            Return Me.m_IsFinal
        End Get
    End Property
    ''' <summary>
    ''' Property indicates if the Algo Order working or not.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsWorking As Boolean
        Get
            ' Working until filled plus finalized equals the parameter quantity. Example: quantity
            ' 10, filled 6, finalized 4 gives not working; filled 6, finalized 3 gives working.
            Return Me.m_FilledQuantity + Me.m_FinalizedQuantity <> Me.m_AlgoOrderParams.Quantity
        End Get
    End Property
    ''' <summary>
    ''' Algo order mode.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Mode As Byte
        Get
            Return Me.m_Mode
        End Get
        Set(value As Byte)
            Me.m_Mode = value
        End Set
    End Property
    ''' <summary>
    ''' List of orders could be created by AO.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OrderGUIDs As ArrayList
        Get
            Return Me.m_OrderGUIDs
        End Get
        Set(value As ArrayList)
            Me.m_OrderGUIDs = value
        End Set
    End Property
    ''' <summary>
    ''' Collection of custom properties.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CustomProperties As AlgorithmicOrderProperties
        Get
            Return Me.m_CustomProperties
        End Get
        Set(value As AlgorithmicOrderProperties)
            Me.m_CustomProperties = value
        End Set
    End Property
    ''' <summary>
    ''' The reference to the object with algorithmic order parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Parameters As QUAREVIA.QUAREVIAAlgorithmicOrderParameters
        Get
            Return Me.m_AlgoOrderParams
        End Get
        Set(value As QUAREVIA.QUAREVIAAlgorithmicOrderParameters)
            ' Assigning parameters re-runs AlgorithmicOrderParametersDefined, which resets the
            ' current prices and quantity from the new object.
            Me.m_AlgoOrderParams = value
            Me.AlgorithmicOrderParametersDefined()
        End Set
    End Property
    ''' <summary>
    ''' The array with customer defined algo. order properties.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Properties As IList(Of AlgorithmicOrderDisplayProperty)
        Get
            Return Me.m_AlgoOrderProps
        End Get
        Set(value As IList(Of AlgorithmicOrderDisplayProperty))
            ' Assigning triggers AlgorithmicOrderPropertiesDefined, so subclasses can react to
            ' each new list.
            Me.m_AlgoOrderProps = value
            Me.AlgorithmicOrderPropertiesDefined()
        End Set
    End Property
    ''' <summary>
    ''' Used to assign AlgoOrderType GUID to existed algo. order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property AlgoOrderTypeGUID As String
        Get
            Return Me.m_AlgoOrderTypeGUID
        End Get
        Set(value As String)
            Me.m_AlgoOrderTypeGUID = value
        End Set
    End Property
    ''' <summary>
    ''' Current status of the algo order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Status As eAlgorithmicOrderStatus
        Get
            Return Me.m_Status
        End Get
        Set(value As eAlgorithmicOrderStatus)
            Me.m_Status = value
        End Set
    End Property
    ''' <summary>
    ''' Prefix added to internal symbol to take QUAREVIASymbolName.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UENamePrefix As String
        Get
            Return Me.m_UENamePrefix
        End Get
        Set(value As String)
            Me.m_UENamePrefix = value
        End Set
    End Property
    ''' <summary>
    ''' Controls whether StartExecution accepts synthetic strategy expressions.
    ''' </summary>
    Friend WriteOnly Property UsesFlags As eAlgorithmicOrderUsesFlags
        Set(value As eAlgorithmicOrderUsesFlags)
            Me.m_UsesFlags = value
        End Set
    End Property
    ''' <summary>
    ''' Set true to indicate action should be taken when you try to cancel algo order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LiquidateOnCancel As Boolean
        Get
            Return Me.m_LiquidateOnCancel
        End Get
        Set(value As Boolean)
            Me.m_LiquidateOnCancel = value
        End Set
    End Property
    ''' <summary>
    ''' Set liquidation quantity.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property LiquidationQuantity As UInteger
        Get
            Return Me.m_LiquidationQuantity
        End Get
        Set(value As UInteger)
            Me.m_LiquidationQuantity = value
        End Set
    End Property
    Public Overridable Function GetStopDisplayPrice() As String
        Dim quareviaInstrument = Me.GetInstrumentByName(Me.Parameters.InstrumentName)

        ' "N/A" when the instrument can't be found or no stop price is known.
        If (quareviaInstrument Is Nothing OrElse Not Me.m_AlgoOrderCurrentStopPrice.HasValue) Then
            Return N_A
        End If

        Dim stopPrice As Double = Me.m_AlgoOrderCurrentStopPrice.Value
        Dim orderType = Me.GetInitialOrderType()
        ' Only stop and stop-limit orders show a stop price.
        If (orderType <> QUAREVIA.eOrderType.otStop AndAlso orderType <> QUAREVIA.eOrderType.otStopLimit) Then
            Return N_A
        End If
        ' Formatting is left to the instrument so the price appears in its own display format.
        Return quareviaInstrument.ToDisplayPrice(stopPrice)
    End Function

    Public Overridable Function GetLimitDisplayPrice() As String
        Dim quareviaInstrument = Me.GetInstrumentByName(Me.Parameters.InstrumentName)

        ' "N/A" when the instrument can't be found or no limit price is known.
        If quareviaInstrument Is Nothing OrElse Not Me.m_AlgoOrderCurrentLimitOrStopLimitPrice.HasValue Then
            Return N_A
        End If
        Dim limitPrice As Double = Me.m_AlgoOrderCurrentLimitOrStopLimitPrice.Value
        Dim orderType = Me.GetInitialOrderType()
        ' Only limit and stop-limit orders show a limit price.
        If orderType <> QUAREVIA.eOrderType.otLimit AndAlso orderType <> QUAREVIA.eOrderType.otStopLimit Then
            Return N_A
        End If
        Return quareviaInstrument.ToDisplayPrice(limitPrice)
    End Function

    Protected Friend ReadOnly Property ShowInMonitorProperties As Dictionary(Of String, String)
        Get
            ' Returns the live dictionary. Callers' changes are kept by the order.
            Return m_ShowInMonitorCustomProperties
        End Get
    End Property
    Protected Friend WriteOnly Property AODescriptiveName As String
        Set(value As String)
            Me.m_AODescriptiveName = value
        End Set
    End Property
    Protected Friend WriteOnly Property AOShortName As String
        Set(value As String)
            Me.m_AOShortName = value
        End Set
    End Property
    Friend WriteOnly Property MiFidAlgoId As String
        Set(algoOrderAlgoId As String)
            Me._miFidAlgoOrderId = algoOrderAlgoId
        End Set
    End Property
    Protected Friend WriteOnly Property IsEUREXAutoTraderRegulatorySupportInternal As Boolean
        Set(value As Boolean)
            Me.m_IsEUREXAutoTraderRegulatorySupportInternal = value
        End Set
    End Property

    Protected Sub Log(message As String)
        ' Null or empty messages are dropped. Everything else goes out at info level to the logger
        ' only.
        If Not String.IsNullOrEmpty(message) Then
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(message, eLogLevel.llInfo, eMessageAccessibilityLevel.malLogger))
        End If
    End Sub

End Class
