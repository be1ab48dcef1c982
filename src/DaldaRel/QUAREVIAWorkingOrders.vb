' Manages the lifetime of algorithmic orders of one registered type on top of a late-bound CEL API
' object. It loads custom property definitions from XML, starts the API, registers the order type
' once the gateway connection is up, and turns each placement into a QUAREVIAAlgorithmicOrder kept
' in a dictionary keyed by a four-digit ID. Startup runs Initialize, then CEL_CELStarted,
' CEL_GWConnectionStatusChanged, RegisterAlgorithmicOrder,
' CEL_AlgorithmicOrderRegistrationComplete and GettingAccounts, after which ReportAOPlacingStatus
' announces readiness. Placement is split in two: CEL_AlgorithmicOrderPlaced stores the request in
' shared fields, and AddNewOrder later validates and consumes them. Instrument, DOM and strategy
' events go to every working order, while order events reach one order by parsing its UEName, and
' consumers follow everything through ShowMessage and AlgorithmicOrdersChanged.
Imports QUAREVIA

''' <summary>
''' Defines the class that is responsible for working with algorithmic orders.
''' </summary>
Public MustInherit Class QUAREVIAWorkingOrders


#Region " Events "

    ''' <summary>
    ''' Carries every user-visible or log message. Errors caught by the handlers are reported here
    ''' rather than rethrown; AddNewOrder is the exception, since it throws.
    ''' </summary>
    Public Event ShowMessage(ByVal sender As Object, ByVal algoOrderMessage As MessagingEventArgs)

    ''' <summary>
    ''' Tells listeners that orders were tried, added, updated or removed. algoOrderIDs can hold one
    ''' ID, Nothing for aoctTryToAdd, or several IDs joined with AO_LIST_DELIMITER when raised by
    ''' RemoveAlgorithmicOrders, so a listener must be ready to split it.
    ''' </summary>
    Public Event AlgorithmicOrdersChanged(ByVal sender As Object, _
                                          ByVal changeType As eAlgorithmicOrderChangeType, _
                                          ByVal algoOrderIDs As String, _
                                          ByVal algoOrderMessage As MessagingEventArgs)

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to whatever object is assigned.
    ''' InitializeCQGCEL assigns it, and ShutDown sets it to Nothing, which also detaches all of
    ''' those handlers.
    ''' </summary>
    Private WithEvents m_CEL As QUAREVIA.CQGCEL

    ''' <summary>
    ''' WorkingOrdersCollection contains the pairs of ID and QUAREVIAAlgorithmicOrder object for current QUAREVIA API session.
    ''' ID is a key of this collection.
    ''' </summary>
    Private m_WorkingOrdersCollection As New Dictionary(Of String, QUAREVIAAlgorithmicOrder)

    ''' <summary>
    ''' AO = AlgorithmicOrder
    ''' </summary>
    Private m_AO_ProductName As String, m_AO_ProductVersion As String, m_AO_UENamePrefix As String, m_AO_GUID As String

    ''' <summary>
    ''' Holds the most recent placement request. CEL_AlgorithmicOrderPlaced writes it, and
    ''' AddNewOrder and ValidateProperties read it; a second placement arriving before AddNewOrder
    ''' runs overwrites the first.
    ''' </summary>
    Private m_AOProperties As QUAREVIA.QUAREVIAAlgorithmicOrderProperties, _
            m_AOParameters As QUAREVIA.QUAREVIAAlgorithmicOrderParameters

    ''' <summary>
    ''' Deserialized XML configuration filled by InitializeCustomProperties. The GUID key, UEName
    ''' prefix, registration, validation and API setup all read it, so it must be loaded first.
    ''' </summary>
    Private m_CustomProperties As AlgorithmicOrderProperties

    ''' <summary>
    ''' The short name feeds the UEName prefix, the GUID key and the MiFid ID lookup. The long name
    ''' is used for registration and as the default descriptive name.
    ''' </summary>
    Private m_AOLongName As String, m_AOShortName As String

    ''' <summary>
    ''' Every time QUAREVIAWorkingOrders places a new algorithmic order, m_PlacedOrdersCount is increased by 1.
    ''' </summary>
    Private m_PlacedOrdersCount As UInt32

    ''' <summary>
    ''' Set only by a successful registration callback and cleared by Initialize and ShutDown. It
    ''' decides whether a gateway reconnect registers the order type or only re-subscribes accounts.
    ''' </summary>
    Private m_IsAlgorithmicOrderRegistered As Boolean

    ''' <summary>
    ''' Denotes what objects do we use in this algorithmic order. Flags enum can be used as bitfields.
    ''' </summary>
    Private m_AO_UsesFlags As eAlgorithmicOrderUsesFlags = eAlgorithmicOrderUsesFlags.aoufNone

    ''' <summary>
    ''' AO can have several modes denoted by an integer value.
    ''' </summary>
    Private m_AO_Mode As Byte

    ''' <summary>
    ''' Different modes can show different sets of custom fields.
    ''' </summary>
    Private m_VisibleCustomProperties As New Dictionary(Of String, Byte), _
            m_ShowInMonitorCustomProperties As New Dictionary(Of String, Byte)

    ''' <summary>
    ''' If this field is True then close the position(s) at the market upon cancelation of an algorithmic order.
    ''' </summary>
    Private m_LiquidateOnCancel As Boolean

    ''' <summary>
    ''' Last reported statuses, kept only to decide whether a status change deserves a warning; both
    ''' start at csConnectionNotLoggedOn.
    ''' </summary>
    Private m_DataConnectionStatus As eConnectionStatus = eConnectionStatus.csConnectionNotLoggedOn, _
            m_GWConnectionStatus As eConnectionStatus = eConnectionStatus.csConnectionNotLoggedOn

    ''' <summary>
    ''' Set just before the API is shut down so that status events produced during shutdown are
    ''' ignored; InitializeCQGCEL clears it after Startup.
    ''' </summary>
    Private m_CELGoesDown As Boolean

    ''' <summary>
    ''' Gets a value indicating whether a regulatory marker setting 
    ''' in addition to a "regular" mode selection is applicable.
    ''' </summary>
    ''' <remarks>
    ''' The regulatory marker setting “On_Z” applies:
    ''' - If the user comes from EUREX (see configuration in the Control files) AND
    ''' - The user logged in the AO with the account number AND
    ''' - One of the user's GW accounts is configured for this market access (contained in the market access list in 
    ''' the AO).
    ''' Otherwise, the “OFF” value is applied.
    ''' </remarks>
    Private m_IsEUREXAutoTraderRegulatorySupportInternal As Boolean

#End Region

#Region " CEL Event Handlers "

    ''' <summary>
    ''' Runs when the API reports that it has started; the gateway connection can still be pending
    ''' at this point.
    ''' </summary>
    Private Sub CEL_CELStarted() Handles m_CEL.CELStarted
        Dim inst As QUAREVIAAlgoSupplier.QUAREVIAAlgoSupplier = TryCast(m_CEL, QUAREVIAAlgoSupplier.QUAREVIAAlgoSupplier)
        ' This applies only when the CEL object also implements QUAREVIAAlgoSupplier.
        If (inst IsNot Nothing) Then inst.SetIgnoreAPIExchange(m_CEL.APIConfiguration, 1)

        ' Only reports progress; registration itself waits until CEL_GWConnectionStatusChanged
        ' sees csConnectionUp.
        RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("CQGCEL initialization succeeded.{0}Connecting to GW...", vbCrLf), _
                                                          eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))
    End Sub


    ''' <summary>
    ''' Reports data errors. When the argument is a QUAREVIAError with one of two specific codes, a
    ''' restart hint is appended directly to the description before it is shown.
    ''' </summary>
    Private Sub CEL_DataError(ByVal quarevia_error As Object, _
                              ByVal error_description As String) Handles m_CEL.DataError
        Try
            If (TypeOf quarevia_error Is QUAREVIA.QUAREVIAError) Then
                Dim e As QUAREVIA.QUAREVIAError = DirectCast(quarevia_error, QUAREVIA.QUAREVIAError)
                Select Case (e.Code)
                    Case 102
                        error_description &= "Restart the application."
                    Case 125
                        error_description &= "Turn on QUAREVIA Client and restart the application."
                End Select
            End If

            ' Arguments of any other type are shown with their original description unchanged.
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("Data Error - {0}", error_description), _
                                                              eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, _
                                                              eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' Warns about data connection changes without repeating itself. A warning is shown only when
    ''' the new value is lower than the last stored one, or when an Up connection falls to a value
    ''' below NotLoggedOn.
    ''' </summary>
    Private Sub CEL_DataConnectionStatusChanged(ByVal new_status As eConnectionStatus) Handles m_CEL.DataConnectionStatusChanged
        Try
            ' Events raised while ShutDown is running are dropped, and the stored status is left
            ' unchanged.
            If (m_CELGoesDown) Then Return

            Select Case new_status
                Case eConnectionStatus.csConnectionUp
                    RaiseEvent ShowMessage(Me, New MessagingEventArgs("Data Connection is Up", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))
                Case Else
                    ' Substring(12) strips the 12-character "csConnection" prefix from the enum
                    ' name, so csConnectionNotLoggedOn is shown as "NotLoggedOn".
                    If (new_status < m_DataConnectionStatus OrElse _
                        (m_DataConnectionStatus = eConnectionStatus.csConnectionUp AndAlso new_status < eConnectionStatus.csConnectionNotLoggedOn)) Then _
                            RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("Data Connection is {0}.{1}Waiting for data connection...", new_status.ToString.Substring(12), vbCrLf), eLogLevel.llWarning, eMessageAccessibilityLevel.malAll))
            End Select

            ' The new status is stored even when no message was shown, so the next comparison is
            ' against the latest value.
            m_DataConnectionStatus = new_status
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' Drives registration. The first time the gateway comes up, the order type is registered; on
    ''' later reconnects after a successful registration, only the account subscription is renewed.
    ''' </summary>
    Private Sub CEL_GWConnectionStatusChanged(ByVal new_status As eConnectionStatus) Handles m_CEL.GWConnectionStatusChanged
        Try
            If (m_CELGoesDown) Then Return

            Select Case new_status
                Case eConnectionStatus.csConnectionUp
                    If (m_IsAlgorithmicOrderRegistered) Then
                        GettingAccounts()
                    Else
                        RaiseEvent ShowMessage(Me, New MessagingEventArgs("GW Connection is Up", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))

                        ' RegisterAlgorithmicOrder does not set the flag itself.
                        ' m_IsAlgorithmicOrderRegistered becomes True only in
                        ' CEL_AlgorithmicOrderRegistrationComplete, so a gateway Up that arrives
                        ' before that callback registers again.
                        RegisterAlgorithmicOrder()
                    End If

                Case Else
                    ' Applies the same warning rule as the data connection handler.
                    If (new_status < m_GWConnectionStatus OrElse _
                        (m_GWConnectionStatus = eConnectionStatus.csConnectionUp AndAlso new_status < eConnectionStatus.csConnectionNotLoggedOn)) Then _
                            RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("GW Connection is {0}, please log on to GW from CQGIC.{1}Waiting for GW connection...", new_status.ToString.Substring(12), vbCrLf), eLogLevel.llWarning, eMessageAccessibilityLevel.malAll))
            End Select

            m_GWConnectionStatus = new_status
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' Only actAccountChanged triggers the readiness check; other account change types are ignored
    ''' here.
    ''' </summary>
    Private Sub CEL_AccountChanged(ByVal change_type As eAccountChangeType, _
                                   ByVal quarevia_account As QUAREVIA.QUAREVIAAccount, _
                                   ByVal quarevia_position As QUAREVIA.QUAREVIAPosition) _
                                   Handles m_CEL.AccountChanged
        Try
            If (change_type = eAccountChangeType.actAccountChanged) Then
                ReportAOPlacingStatus()
            End If
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' Ignored unless the custom properties declare instrument use. Otherwise every working order
    ''' receives the symbol, and a warning naming it in upper case is shown.
    ''' </summary>
    Private Sub CEL_IncorrectSymbol(ByVal symbol As String) Handles m_CEL.IncorrectSymbol
        Try
            If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufInstrument) <> eAlgorithmicOrderUsesFlags.aoufInstrument) Then Return

            ' ToList copies the values first, so an order that removes itself from the dictionary
            ' while handling the event does not disturb the loop.
            For Each a_o As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values.ToList
                a_o.IncorrectSymbolReceived(symbol)
            Next

            RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("Incorrect symbol: {0}", symbol.ToUpper), eLogLevel.llWarning, eMessageAccessibilityLevel.malAll))
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' InstrumentSubscribed message is handled to check if the subscription
    ''' was successful.
    ''' </summary>
    ''' <param name="quarevia_symbol">as Contract Symbol property of returned
    ''' QUAREVIAInstrument object is used by AO internals, parameter is provided for CQGAOTools.dll users</param>
    Public Overridable Sub CEL_InstrumentSubscribed(ByVal quarevia_symbol As String, ByVal quarevia_instrument As QUAREVIA.QUAREVIAInstrument) Handles m_CEL.InstrumentSubscribed
        Try
            ' Uses the same gate as CEL_IncorrectSymbol: orders see instrument events only when
            ' aoufInstrument is set in m_AO_UsesFlags.
            If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufInstrument) <> eAlgorithmicOrderUsesFlags.aoufInstrument) Then Return

            ' No filtering by symbol happens here; every working order receives every
            ' subscription.
            For Each a_o As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values.ToList
                a_o.InstrumentSubscribed(quarevia_symbol, quarevia_instrument)
            Next
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' InstrumentChanged message is handled to get price updates.
    ''' </summary>
    ''' <remarks>quarevia_instrument_properties is not used.</remarks>
    Public Overridable Sub CEL_InstrumentChanged(ByVal quarevia_instrument As QUAREVIA.QUAREVIAInstrument, _
                                                 ByVal quarevia_quotes As QUAREVIA.QUAREVIAQuotes, _
                                                 ByVal quarevia_instrument_properties As QUAREVIA.QUAREVIAInstrumentProperties) Handles m_CEL.InstrumentChanged
        Try
            ' Price updates are gated by the same instrument flag as the other instrument events.
            If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufInstrument) <> eAlgorithmicOrderUsesFlags.aoufInstrument) Then Return

            For Each a_o As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values.ToList
                ' The instrument properties argument is not passed on; each order receives only
                ' the instrument and its quotes.
                a_o.InstrumentChanged(quarevia_instrument, quarevia_quotes)
            Next
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    Public Overridable Sub CEL_InstrumentDOMChanged(ByVal quarevia_instrument As QUAREVIA.QUAREVIAInstrument, _
                                                    ByVal prev_asks As QUAREVIA.CQGDOMQuotes, _
                                                    ByVal prev_bids As QUAREVIA.CQGDOMQuotes) Handles m_CEL.InstrumentDOMChanged
        Try
            ' DOM updates pass the previous ask and bid books through unchanged, together with the
            ' instrument.
            If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufInstrument) <> eAlgorithmicOrderUsesFlags.aoufInstrument) Then Return

            For Each a_o As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values.ToList
                a_o.InstrumentDOMChanged(quarevia_instrument, prev_asks, prev_bids)
            Next
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' OrderChanged message is handled to get updates on order status change and entirety
    ''' </summary>
    Public Overridable Sub CEL_OrderChanged(ByVal change_type As eChangeType, _
                                            ByVal quarevia_order As QUAREVIA.QUAREVIAOrder, _
                                            ByVal old_properties As QUAREVIA.QUAREVIAOrderProperties, _
                                            ByVal quarevia_fill As QUAREVIA.QUAREVIAFill, _
                                            ByVal quarevia_error As QUAREVIA.QUAREVIAError) Handles m_CEL.OrderChanged
        Try
            ' The parse below expects the part before AO_UENAME_SEPARATOR to be
            ' ALGO_ORDER_UENAME_PREFIX, then m_AO_UENamePrefix, an optional "Q", a four-digit algo
            ' order ID and a four-digit child number.
            Dim index As Integer = quarevia_order.UEName.IndexOf(AO_UENAME_SEPARATOR)
            ' IndexOf returns -1 when there is no separator and 0 when the name starts with it;
            ' both cases mean the order is not one of ours and is ignored.
            If (index < 1) Then Return

            Dim ue_prefix As String = quarevia_order.UEName.Substring(0, index)

            Dim prefix_length As Integer = m_AO_UENamePrefix.Length, co_length As Integer = ALGO_ORDER_UENAME_PREFIX.Length

            ' Both prefixes must match at fixed positions, so orders of other order types or other
            ' instances return here.
            If (ue_prefix.Substring(0, co_length) <> ALGO_ORDER_UENAME_PREFIX OrElse _
                ue_prefix.Substring(co_length, prefix_length) <> m_AO_UENamePrefix) Then Return

            ' These lengths match the four-digit IDs that AddNewOrder's capacity check allows.
            Dim childNumberLength As Integer = 4, algoOrderIDLength As Integer = 4

            ' Example: for a ue_prefix ending in "00120001", the last eight characters are taken
            ' and their first four, "0012", form the algo order ID. Item returns Nothing for an
            ' unknown ID.
            Dim algo_order As QUAREVIAAlgorithmicOrder = Me.Item(ue_prefix.Substring(ue_prefix.Length - (childNumberLength + algoOrderIDLength), algoOrderIDLength))

            ' A prefix such as "AB" also matches orders whose prefix is "AB2", because only
            ' the leading characters are compared. So only the 8 digits may follow the prefix,
            ' alone or after the "Q" of a liquidation order.
            Dim ue_suffix As String = ue_prefix.Substring(co_length + prefix_length)
            ' Orders whose algo order belongs to a different registered type GUID are rejected as
            ' well.
            If ((algo_order Is Nothing) OrElse (algo_order.AlgoOrderTypeGUID <> m_AO_GUID) OrElse _
                Not (ue_suffix Like "########" OrElse ue_suffix Like "Q########")) Then Return

            ' Remember the ID.
            Dim a_o_id As String = algo_order.ID

            ' The code is executed in case of errors.
            If (quarevia_error IsNot Nothing) Then
                ' Terminal events (cancel acknowledgement, expiry, rejections, removal) fix the
                ' final quantity and can end the whole algo order. An order that is no longer
                ' working but not yet final is reported as removed but stays in the dictionary.
                If (quarevia_order.LastEvent = eOrderEvent.oeAckCan OrElse _
                    quarevia_order.LastEvent = eOrderEvent.oeExpired OrElse _
                    quarevia_order.LastEvent = eOrderEvent.oeRejectFCM OrElse _
                    quarevia_order.LastEvent = eOrderEvent.oeRejectGW OrElse _
                    quarevia_order.LastEvent = eOrderEvent.oeRemoved) Then

                    With algo_order
                        .SetFinalizedQuantity(quarevia_order)

                        If (.IsFinal Or Not .IsWorking) Then
                            RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctRemoved, a_o_id, Nothing)

                            If (.IsFinal) Then SafeRemoveAlgorithmicOrder(a_o_id)
                        End If
                    End With

                    Return
                ElseIf (quarevia_order.LastEvent = eOrderEvent.oeRejMod OrElse quarevia_order.LastEvent = eOrderEvent.oeRejCan) Then
                    ' Rejected modify or cancel requests are ignored silently, leaving the algo
                    ' order as it was.
                    Return
                Else
                    ' Any other error is only shown; the algo order's state is not touched.
                    RaiseEvent ShowMessage(Me, New MessagingEventArgs(quarevia_error.Description, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
                    Return
                End If
            End If

            With algo_order
                Select Case change_type
                    Case eChangeType.ctChanged
                        ' Every change first updates the filled quantity from the fill, before any
                        ' order-type specific handling.
                        .SetFilledQuantity(quarevia_fill)
                        ' A child cancelled at the gateway without the ORDER_CANCELED_FROM_AO_KEY
                        ' marker was cancelled outside this algo order, so the whole algo order is
                        ' cancelled and removed through Cancel. The With block then keeps using
                        ' the same object.
                        If ((quarevia_order.GWStatus = eOrderStatus.osCanceled) AndAlso (quarevia_order.Item(QUAREVIAAlgorithmicOrder.ORDER_CANCELED_FROM_AO_KEY) Is Nothing)) Then Cancel(algo_order.ID)

                        ' Detailed order events reach the algo order only when aoufOrder is
                        ' configured.
                        If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufOrder) = eAlgorithmicOrderUsesFlags.aoufOrder) Then .OrderChanged(change_type, quarevia_order, old_properties, quarevia_fill, quarevia_error)
                    Case eChangeType.ctRemoved
                        ' A removed child leaves OrderGUIDs, so CancelAlgorithmicOrder no longer
                        ' tries to cancel it.
                        .OrderGUIDs.Remove(quarevia_order.GUID)
                End Select

                ' After each change the order is reported as updated, or as removed when it is
                ' final or no longer working. Only final orders leave the dictionary.
                If (.IsFinal Or Not .IsWorking) Then
                    RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctRemoved, a_o_id, Nothing)

                    If (.IsFinal) Then SafeRemoveAlgorithmicOrder(a_o_id)
                Else
                    RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctUpdated, a_o_id, Nothing)
                End If
            End With
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' Handles a mass cancel reported by the API by stopping and removing the matching algo orders.
    ''' The side must match the filter, and an empty account or instrument list matches any value.
    ''' </summary>
    Private Sub CEL_AllOrdersCanceled(ByVal order_side_filter As QUAREVIA.eOrderSideFilter, _
                                      ByVal gw_account_ids As QUAREVIA.QUAREVIAIntegerCollection, _
                                      ByVal instrument_names As QUAREVIA.QUAREVIAStringCollection) _
                                      Handles m_CEL.AllOrdersCanceled
        Try
            ' Example: with a buy filter, accounts {5, 7} and no instrument names, a buy order on
            ' account 7 is selected. A sell order, or an order on account 6, is not.
            Dim qAlgoOrders As IEnumerable(Of QUAREVIAAlgorithmicOrder) = _
                From algo_order In m_WorkingOrdersCollection.Values _
                Where CompareOrderSides(order_side_filter, algo_order.Parameters.Side) AndAlso _
                    (gw_account_ids.Count < 1 OrElse (From id As Integer In gw_account_ids Select (id = algo_order.Parameters.GWAccountID)).Contains(True)) AndAlso _
                    (instrument_names.Count < 1 OrElse (From instrument_name As String In instrument_names Select (instrument_name = algo_order.Parameters.InstrumentName)).Contains(True)) _
                Select algo_order

            ' ToList materializes the query before StopAlgorithmicOrders removes entries from the
            ' dictionary it reads.
            StopAlgorithmicOrders(qAlgoOrders.ToList)
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' If custom property definition includes synthetic strategy for instrument or strategy definitions 
    ''' then StrategyDefinitionProgress event is used to handle a response to strategy definition request.
    ''' </summary>
    Public Overridable Sub CEL_StrategyDefinitionProgress(ByVal quarevia_definition As QUAREVIA.QUAREVIAStrategyDefinition, _
                                                          ByVal quarevia_error As QUAREVIA.QUAREVIAError) Handles m_CEL.StrategyDefinitionProgress
        Try
            ' Strategy responses matter only when aoufStrategyDefinition is configured; the
            ' requests themselves are sent by SubscribeInstrument.
            If ((m_AO_UsesFlags And eAlgorithmicOrderUsesFlags.aoufStrategyDefinition) <> eAlgorithmicOrderUsesFlags.aoufStrategyDefinition) Then Return

            If (quarevia_error IsNot Nothing) Then
                RaiseEvent ShowMessage(Me, New MessagingEventArgs(quarevia_error.Description, eLogLevel.llError, eMessageAccessibilityLevel.malAll))

                Return
            End If

            ' A successful definition is offered to every working order. Statuses other than
            ' success and failure are ignored.
            If (quarevia_definition.Status = eStrategyRequestStatus.srsSuccess) Then
                For Each algo_order As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values
                    algo_order.StrategyDefinitionResolved(quarevia_definition)
                Next
            ElseIf (quarevia_definition.Status = eStrategyRequestStatus.srsFailed) Then
                RaiseEvent ShowMessage(Me, New MessagingEventArgs("Strategy definition request failed", eLogLevel.llError, eMessageAccessibilityLevel.malAll))
            End If
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


#End Region

#Region " CEL Algorithmic Orders Event Handlers "

    ''' <summary>
    ''' Completes the registration started by RegisterAlgorithmicOrder. On error the flag stays
    ''' False, so the next gateway Up registers again.
    ''' </summary>
    Private Sub CEL_AlgorithmicOrderRegistrationComplete(ByVal guid_ As String, _
                                                         ByVal quarevia_error As QUAREVIA.QUAREVIAError) _
                                                         Handles m_CEL.AlgorithmicOrderRegistrationComplete
        Try
            If (quarevia_error IsNot Nothing) Then
                RaiseEvent ShowMessage(Me, New MessagingEventArgs(quarevia_error.Description, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
                Return
            End If

            ' Setting the flag before GettingAccounts makes later gateway reconnects skip
            ' registration.
            m_IsAlgorithmicOrderRegistered = True

            GettingAccounts()
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub


    ''' <summary>
    ''' First half of placement: the API's parameters and properties are stored, and aoctTryToAdd is
    ''' raised with no ID. AddNewOrder later reads the stored values.
    ''' </summary>
    Public Overridable Sub CEL_AlgorithmicOrderPlaced(ByVal guid_ As String, _
                                                      ByVal main_params As QUAREVIA.QUAREVIAAlgorithmicOrderParameters, _
                                                      ByVal custom_props As QUAREVIA.QUAREVIAAlgorithmicOrderProperties) _
                                                      Handles m_CEL.AlgorithmicOrderPlaced
        Try
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Concat("Placing new ", m_AOShortName, " algorithmic order"), _
                                                              eLogLevel.llInfo, eMessageAccessibilityLevel.malSystemTray))

            m_AOParameters = main_params
            m_AOProperties = custom_props

            RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctTryToAdd, Nothing, Nothing)
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub

#End Region

#Region " Algorithmic Orders Management Methods "

    ''' <summary>
    ''' Second half of placement. Finished orders are purged, then capacity and properties are
    ''' checked, and the new object gets its ID and shared configuration. It is then stored, wired
    ''' to the stop and message handlers, announced and started. Any failure is rethrown wrapped in
    ''' QUAREVIAAlgorithmicOrderException.
    ''' </summary>
    Public Overridable Sub AddNewOrder(ByVal new_algo_order As QUAREVIAAlgorithmicOrder)
        Try
            ' Remove finished algorithmic orders
            Dim qAlgoOrders As IEnumerable(Of QUAREVIAAlgorithmicOrder) = _
                        From algo_order As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values _
                        Where algo_order.IsFinal _
                        Select algo_order

            ' Stopping the final orders also removes them and raises one aoctRemoved event
            ' covering all of them.
            StopAlgorithmicOrders(qAlgoOrders.ToList)

            '--------------------------------------------------

            If (Math.Pow(10, 4) - m_PlacedOrdersCount < 2) Then _
                Throw New QUAREVIAAlgorithmicOrderException("Orders collection is full.")

            ' Validate algorithmic order properties.
            Dim wrong_prop_name As String = Nothing, wrong_prop_value As Object = Nothing, errType As eAlgorithmicOrderPropertyErrorType

            ' Compares the stored API properties with the visible definitions of the current mode,
            ' and turns the first mismatch into a readable message.
            If (Not ValidateProperties(wrong_prop_name, wrong_prop_value, errType)) Then
                Dim sb_error As New Text.StringBuilder
                sb_error.AppendLine("Cannot create algorithmic order.")

                Select Case errType
                    Case eAlgorithmicOrderPropertyErrorType.aopetWrongCount
                        sb_error.Append("Invalid parameters count.")
                    Case eAlgorithmicOrderPropertyErrorType.aopetWrongName
                        sb_error.AppendFormat("Invalid parameter name: '{0}'.", wrong_prop_name)
                    Case eAlgorithmicOrderPropertyErrorType.aopetWrongValue
                        sb_error.AppendFormat("Invalid parameter value: '{0}'='{1}'.", wrong_prop_name, wrong_prop_value)
                End Select

                Throw New QUAREVIAAlgorithmicOrderException(sb_error.ToString)
            End If

            ' IDs are m_PlacedOrdersCount + 1. The capacity check throws once the count reaches
            ' 9999 (10^4 - 9999 = 1, which is less than 2), so IDs stay within four digits.
            ' Because the count only grows, IDs are not reused within a session.
            Dim algo_order_id As String = (m_PlacedOrdersCount + 1).ToString(GetAlgorithmicOrderNumberFormat)

            ' Each order receives the manager's mode, custom properties, type GUID, prefix, flags
            ' and API object. It also gets the stored placement parameters and a display list
            ' converted from the stored properties.
            With new_algo_order
                .ID = algo_order_id
                .Mode = m_AO_Mode
                .OrderGUIDs = New ArrayList
                .CustomProperties = m_CustomProperties
                .Parameters = m_AOParameters
                .Properties = convertAlgoOrderProperties(m_AOProperties)
                .Status = eAlgorithmicOrderStatus.aosWorking
                .AlgoOrderTypeGUID = m_AO_GUID
                .UENamePrefix = m_AO_UENamePrefix
                .UsesFlags = m_AO_UsesFlags

                .CEL = m_CEL

                .AOShortName = m_AOShortName
                .AODescriptiveName = GetAlgoOrderDescriptiveName()
                .MiFidAlgoId = GetMiFidAlgoOrderId()

                .IsEUREXAutoTraderRegulatorySupportInternal = m_IsEUREXAutoTraderRegulatorySupportInternal
            End With

            ' Because the counter only grows, a key clash can arise only if Initialize reset the
            ' count while earlier orders are still in the dictionary.
            If (Not m_WorkingOrdersCollection.ContainsKey(algo_order_id)) Then
                m_WorkingOrdersCollection.Add(algo_order_id, new_algo_order)
                ' Handlers are attached before StartExecution, so stop and message events raised
                ' while starting are already forwarded. SafeRemoveAlgorithmicOrder detaches them
                ' again.
                AddHandler new_algo_order.AlgorithmicOrderStopped, AddressOf OnAlgorithmicOrderStopped
                AddHandler new_algo_order.ShowMessage, AddressOf OnAlgorithmicOrderShowMessage

                ' The count grows only after a successful insert, so a failed attempt does not
                ' consume an ID.
                m_PlacedOrdersCount += 1

                Dim aoMessage As String
                With new_algo_order.Parameters
                    aoMessage = String.Format("New {0} algorithmic order placed on account '{1}' for instrument '{2}': {3}", _
                                             m_AO_UENamePrefix, _
                                             .GWAccountID, _
                                             .InstrumentName, _
                                             getAlgoOrderParameters(new_algo_order))
                End With

                RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctAdded, algo_order_id, _
                                                    New MessagingEventArgs(aoMessage, eLogLevel.llInfo, eMessageAccessibilityLevel.malLogger))

                new_algo_order.StartExecution()
            Else
                Throw New QUAREVIAAlgorithmicOrderException("Orders collection already contains the algorithmic order with the same key.")
            End If
        Catch ex As Exception
            Throw New QUAREVIAAlgorithmicOrderException("Failed to add a new algorithmic order.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before anything else. It resets the counter and flags and stores the names and
    ''' mode. Custom properties must then be loaded before AssignAlgoOrderGUID and InitializeCQGCEL
    ''' read them. Errors are only reported, which can leave the object partly initialized.
    ''' </summary>
    Public Overridable Sub Initialize(ByVal productName As String, _
                                      ByVal productVersion As String, _
                                      ByVal ao_short_name As String, _
                                      ByVal ao_long_name As String, _
                                      Optional ByVal ao_mode As Byte = 0)
        Try
            m_PlacedOrdersCount = 0
            m_IsAlgorithmicOrderRegistered = False
            m_LiquidateOnCancel = False

            m_AO_ProductName = productName
            m_AO_ProductVersion = productVersion

            m_AOShortName = ao_short_name
            m_AOLongName = ao_long_name

            m_AO_Mode = ao_mode

            ' The regulatory check reads a file named by the product name assigned just above, so
            ' it must follow that assignment.
            m_IsEUREXAutoTraderRegulatorySupportInternal = IsEUREXAutoTraderRegulatorySupportInternal()

            InitializeCustomProperties()
            AssignAlgoOrderGUID()
            InitializeCQGCEL()
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub

    ''' <summary>
    ''' Validate price according to current configuration and min
    ''' max values for it.
    ''' </summary>
    ''' <returns>true if string can be interpreted as valid price
    ''' false otherwise</returns>
    ''' <remarks>Override this method if different price validation logic 
    ''' should be implemented</remarks>
    Protected Overridable Function ValidatePrice(ByRef aoProperty As AlgorithmicOrderProperty, _
                                                 ByRef formattedPrice As String, _
                                                 ByVal price As Double) _
                                                 As Boolean
        ' A price passes when it parses as a price expression and lies within the optional bounds,
        ' which are read with Val. For example, MinValue "10" and MaxValue "20.5" accept 15 and
        ' reject 21; a missing bound is not checked.
        Return IsValidPriceExpression(formattedPrice) AndAlso _
        (aoProperty.MinValue Is Nothing OrElse Val(aoProperty.MinValue) <= price) AndAlso _
        (aoProperty.MaxValue Is Nothing OrElse Val(aoProperty.MaxValue) >= price)
    End Function

    ''' <summary>
    ''' Can be called more than once. The collection and the API object are released and set to
    ''' Nothing, and the order type is unregistered if it was registered. Every exception is
    ''' swallowed.
    ''' </summary>
    Public Sub ShutDown()
        Try
            If (m_WorkingOrdersCollection IsNot Nothing) Then
                ' After this, Item and Items return Nothing and Count returns -1.
                m_WorkingOrdersCollection.Clear()
                m_WorkingOrdersCollection = Nothing
            End If

            If (m_CEL Is Nothing) Then Return

            If (m_IsAlgorithmicOrderRegistered) Then
                ' The flag is cleared before unregistering, so it stays False even if
                ' UnRegisterAlgorithmicOrder throws.
                m_IsAlgorithmicOrderRegistered = False
                UnRegisterAlgorithmicOrder()
            End If

            ' Set before Shutdown so that connection status events caused by the shutdown are
            ' ignored.
            m_CELGoesDown = True

            m_CEL.Shutdown()
            m_CEL = Nothing

            RaiseEvent ShowMessage(Me, New MessagingEventArgs("Shutting down CQGCEL", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Names are trimmed and upper-cased. A synthetic strategy expression is first sent for
    ''' definition, with the result arriving in CEL_StrategyDefinitionProgress; the instrument is
    ''' requested in both cases.
    ''' </summary>
    Public Sub SubscribeInstrument(ByVal instrumentName As String)
        Try
            instrumentName = Trim(instrumentName).ToUpper

            If (IsSyntheticStrategyExpression(instrumentName)) Then m_CEL.DefineStrategy(instrumentName)
            m_CEL.NewInstrument(instrumentName)
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the children and any liquidation through CancelAlgorithmicOrder, then reports and
    ''' removes the order. An unknown ID still raises aoctRemoved, because only the helpers check
    ''' for Nothing.
    ''' </summary>
    Public Sub Cancel(ByVal algorithmicOrderID As String)
        Try
            CancelAlgorithmicOrder(algorithmicOrderID)

            RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctRemoved, algorithmicOrderID, Nothing)

            SafeRemoveAlgorithmicOrder(algorithmicOrderID)
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub

    ''' <summary>
    ''' Cancels every order that is not yet final and reports them all in a single aoctRemoved
    ''' event.
    ''' </summary>
    Public Sub CancelAll()
        Try
            ' Cancel all orders.
            Dim qAoIDs As IEnumerable(Of String) = _
                        From algo_order As QUAREVIAAlgorithmicOrder In m_WorkingOrdersCollection.Values _
                        Where Not algo_order.IsFinal _
                        Select algo_order.ID

            ' IDs are copied to a list first, because stopping orders can let
            ' OnAlgorithmicOrderStopped remove entries from the dictionary the query reads.
            Dim toRemoveOrdersIDs As New ArrayList

            For Each id As String In qAoIDs
                toRemoveOrdersIDs.Add(id)
            Next

            For Each id As String In toRemoveOrdersIDs
                CancelAlgorithmicOrder(id)
            Next

            ' Orders already removed by a stop event are skipped by SafeRemoveAlgorithmicOrder but
            ' are still listed in the event.
            RemoveAlgorithmicOrders(toRemoveOrdersIDs)
        Catch ex As Exception
            RaiseEvent ShowMessage(Me, New MessagingEventArgs(ex.Message, eLogLevel.llError, eMessageAccessibilityLevel.malAll))
        End Try
    End Sub

#End Region

#Region " Inner Methods "

    ''' <summary>
    ''' Picks one custom properties XML file, loads it against the XSD, and derives the UEName
    ''' prefix and the uses flags from it.
    ''' </summary>
    Private Sub InitializeCustomProperties()
        ' The directory is the algo order folder combined with CUSTOM_PROPERTIES_FILE_NAME. The
        ' search pattern is the product name, a space, that same name, a wildcard and the XML
        ' extension.
        Dim folder As New IO.DirectoryInfo(IO.Path.Combine(GetAlgoOrderFolderPath, CUSTOM_PROPERTIES_FILE_NAME)), _
            search_pattern As String = String.Format("{0} {1}{2}{3}", m_AO_ProductName, CUSTOM_PROPERTIES_FILE_NAME, ASTERIX_CHAR, XML_EXTENSION), _
            files_found As IO.FileInfo() = folder.GetFiles(search_pattern), xml_filename As String = Nothing

        ' Several matching files mean several instances, so the user picks one. Choosing the
        ' default profile passes no instance name, and cancelling the dialog leaves no file name,
        ' which makes the check below throw.
        If (files_found.Length > 1) Then
            Dim config_choice As New dlgSelectConfigInstance

            If (DialogResult.OK = config_choice.ShowDialog()) Then
                Dim instance_name As String = Nothing

                If (config_choice.cmbInstances.Text <> DEF_PROFILE_NAME) Then instance_name = config_choice.cmbInstances.Text

                xml_filename = GetXMLFileName(m_AO_ProductName, instance_name)
            End If
        ElseIf (files_found.Length = 1) Then
            ' A single match is used directly without asking the user.
            xml_filename = IO.Path.Combine(GetAlgoOrderFolderPath, CUSTOM_PROPERTIES_FILE_NAME, files_found(0).Name)
        End If

        If (String.IsNullOrWhiteSpace(xml_filename)) Then _
            Throw New QUAREVIAAlgorithmicOrderException("No custom properties XML or/and XSD file(s) defined.")

        m_CustomProperties = Deserialize(Of AlgorithmicOrderProperties)(xml_filename, GetXSDFileName)

        ' The instance number is appended only when it is positive: short name "ICBG" with
        ' instance 2 gives "ICBG2", and instance 0 gives "ICBG".
        m_AO_UENamePrefix = m_AOShortName & CStr(IIf(m_CustomProperties.Instance > 0, m_CustomProperties.Instance, Nothing))

        ' Flags are rebuilt from scratch, so a repeated Initialize keeps no flags from an earlier
        ' configuration.
        m_AO_UsesFlags = eAlgorithmicOrderUsesFlags.aoufNone

        If (m_CustomProperties.UsesInstrument) Then m_AO_UsesFlags = m_AO_UsesFlags Or eAlgorithmicOrderUsesFlags.aoufInstrument
        If (m_CustomProperties.UsesStrategyDefinition) Then m_AO_UsesFlags = m_AO_UsesFlags Or eAlgorithmicOrderUsesFlags.aoufStrategyDefinition
        If (m_CustomProperties.UsesOrder) Then m_AO_UsesFlags = m_AO_UsesFlags Or eAlgorithmicOrderUsesFlags.aoufOrder
    End Sub

    ''' <summary>
    ''' Creates the API object through its COM ProgID, configures it, and starts it; the CELStarted
    ''' event then continues the sequence.
    ''' </summary>
    Private Sub InitializeCQGCEL()
        RaiseEvent ShowMessage(Me, New MessagingEventArgs("Initializing CQGCEL...", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))

        m_CEL = DirectCast(CreateObject("QUAREVIA.CQGCEL"), QUAREVIA.CQGCEL)

        ' Config CEL.
        With m_CEL.APIConfiguration
            .ReadyStatusCheck = QUAREVIA.eReadyStatusCheck.rscOff
            .CollectionsThrowException = False
            .UseOrderSide = True

            ' DOM data is subscribed by default only when the custom properties ask for it; that
            ' data is what feeds CEL_InstrumentDOMChanged.
            If (m_CustomProperties IsNot Nothing AndAlso m_CustomProperties.DOMSubscribtion) Then .DefaultInstrumentSubscriptionLevel = eDataSubscriptionLevel.dsQuotesAndDOM

            ' Switch off mixed cancel mode for the execution reports.
            .PendingOrderActionEnabled = True
        End With

        m_CEL.Startup()

        ' Cleared after Startup, which re-enables the status handlers after an earlier ShutDown.
        m_CELGoesDown = False
    End Sub

    ''' <summary>
    ''' Builds a random 32-hex-digit string and parses it as a Guid, formatted with AO_GUID_FORMAT
    ''' and upper-cased. Any failure returns Nothing.
    ''' </summary>
    Private Function GenerateGUID() As String
        Try
            ' Randomize seeds Rnd from the system timer, so each call produces a different
            ' sequence.
            Randomize()

            Dim hexDigits As String = Nothing

            For i As Byte = 0 To 31
                ' Rnd() * 15 lies between 0 and 15, and Hex rounds it to a single digit from 0 to
                ' F. The string therefore has exactly the 32 digits the Guid constructor needs.
                hexDigits &= Hex(Rnd() * 15)
            Next

            Return New Guid(hexDigits).ToString(AO_GUID_FORMAT).ToUpper
        Catch
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Gives each combination of short name, mode and instance a stable type GUID. The REG_AO file
    ''' in the local app data folder holds "key GUID" lines, and a new GUID is generated and
    ''' appended when the key is missing.
    ''' </summary>
    Private Sub AssignAlgoOrderGUID()
        ' Example: short name "TWAP", mode 0 and instance 0 give the key "TWAP00".
        Dim keyString As String = String.Format("{0}{1}{2}", m_AOShortName, m_AO_Mode, m_CustomProperties.Instance)

        Dim fileName As String = IO.Path.Combine(GetLocalAppDataFolderPath, "REG_AO")

        If (IO.File.Exists(fileName)) Then
            Using reader As New IO.StreamReader(fileName)
                Dim items() As String

                Do While (Not reader.EndOfStream)
                    items = reader.ReadLine.Split(" "c)

                    ' Lines that do not split into exactly two space-separated parts are skipped,
                    ' and the first matching key wins.
                    If (items IsNot Nothing AndAlso items.Length = 2) AndAlso String.Equals(keyString, items(0)) Then
                        m_AO_GUID = items(1)

                        Exit Do
                    End If
                Loop
            End Using
        End If

        If (String.IsNullOrWhiteSpace(m_AO_GUID)) Then
            m_AO_GUID = GenerateGUID()

            ' True opens the file for appending, so earlier entries are kept; the file is created
            ' if it does not exist.
            Using writer As New IO.StreamWriter(fileName, True)
                writer.WriteLine( _
                    String.Format("{0} {1}", keyString, m_AO_GUID))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Adds one property definition, converting the default value to the property's declared type.
    ''' List types are handled separately.
    ''' </summary>
    Private Sub AddAlgorithmicOrderDefinition(ByVal aoDefinitions As QUAREVIA.QUAREVIAAlgorithmicOrderDefinitions, _
                                              ByVal aodName As String, _
                                              ByVal aodPropertyType As QUAREVIA.eAlgorithmicOrderPropertyType, _
                                              ByVal aodUnit As String, _
                                              ByVal aodDefaultValue As Object)
        Dim aoDefinition As QUAREVIA.QUAREVIAAlgorithmicOrderDefinition = aoDefinitions.CreateDefinition

        With aoDefinition
            .Name = aodName
            .Type = aodPropertyType
            .Unit = aodUnit

            Select Case aodPropertyType
                Case eAlgorithmicOrderPropertyType.aoptInt
                    .DefaultValue = CInt(aodDefaultValue)
                Case eAlgorithmicOrderPropertyType.aoptUInt
                    .DefaultValue = CUInt(aodDefaultValue)
                Case eAlgorithmicOrderPropertyType.aoptDouble
                    .DefaultValue = CDbl(aodDefaultValue)
                Case eAlgorithmicOrderPropertyType.aoptDateTime
                    .DefaultValue = CDate(aodDefaultValue)
                Case eAlgorithmicOrderPropertyType.aoptBoolean
                    .DefaultValue = CBool(aodDefaultValue)
                Case eAlgorithmicOrderPropertyType.aoptList
                    ' For lists, the default value holds every choice separated by
                    ' AO_LIST_DELIMITER, and the unit names the default choice. With choices Fast,
                    ' Normal and Slow and unit Normal, DefaultValueIndex is 1; a unit not in the
                    ' list gives -1.
                    Dim items() As String = aodDefaultValue.ToString().Split(AO_LIST_DELIMITER)

                    For Each item As String In items
                        .AddValue(item)
                    Next

                    .DefaultValueIndex = Array.IndexOf(items, aodUnit)

                    ' Value units are inserted in values.
                    .Unit = "*"
                ' Any other type, including strings, gets a plain string default.
                Case Else ' eAlgorithmicOrderPropertyType.aoptString
                    .DefaultValue = CStr(aodDefaultValue)
            End Select
        End With

        aoDefinitions.Add(aoDefinition)
    End Sub

    ''' <summary>
    ''' Registers the order type, declaring only the custom properties whose Mode list contains the
    ''' current mode, in XML order. ValidateProperties later checks against this same filter and
    ''' order.
    ''' </summary>
    Private Sub RegisterAlgorithmicOrder()
        RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("Registering {0}{1}...", _
                                                                        m_AOLongName, _
                                                                        ALGO_ORDER.TrimEnd.ToLower), _
                                                          eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))

        Dim visible_custom_props_counter As Byte = 0, algo_order_definitions As QUAREVIA.QUAREVIAAlgorithmicOrderDefinitions = m_CEL.CreateAlgorithmicOrderDefinitions

        For Each prop As AlgorithmicOrderProperty In m_CustomProperties.AlgoOrderProperty
            With prop
                ' Mode is a delimited list, so a single property can belong to several modes.
                If (.Mode.Split(AO_LIST_DELIMITER).Contains(CStr(m_AO_Mode))) Then
                    ' Spaces trailing blanks are appended to the registered name;
                    ' ValidateProperties trims both sides before comparing names.
                    AddAlgorithmicOrderDefinition( _
                        algo_order_definitions, _
                        .Name & Space(.Spaces), _
                        CType(.Type, QUAREVIA.eAlgorithmicOrderPropertyType), _
                        .Unit, _
                        .DefValue)

                    ' The counter is shared with monitor-only properties, so the stored indices
                    ' number both kinds together in XML order.
                    m_VisibleCustomProperties.Add(.Name, visible_custom_props_counter)
                    visible_custom_props_counter += 1
                ElseIf (.ShowInMonitor) Then
                    m_ShowInMonitorCustomProperties.Add(.Name, visible_custom_props_counter)
                    visible_custom_props_counter += 1
                End If
            End With
        Next

        ' Instance 3 adds " 3" to the long name and "3" to the short name; instance 0 adds
        ' nothing.
        Dim instance As String = CStr(IIf(m_CustomProperties.Instance > 0, m_CustomProperties.Instance, Nothing))

        If (Not String.IsNullOrWhiteSpace(instance)) Then instance = Space(1) & instance

        m_CEL.RegisterAlgorithmicOrder( _
            m_AO_GUID, _
            m_AOLongName & instance, _
            m_AOShortName & Trim(instance), _
            m_AOLongName & ALGO_ORDER.TrimEnd.ToLower, _
            algo_order_definitions, _
            1)

        ' This check also runs here, although m_IsAlgorithmicOrderRegistered becomes True only in
        ' the registration callback.
        ReportAOPlacingStatus()
    End Sub

    ''' <summary>
    ''' Withdraws the registration made under the same GUID.
    ''' </summary>
    Private Sub UnRegisterAlgorithmicOrder()
        RaiseEvent ShowMessage(Me, New MessagingEventArgs(String.Format("Unregistering {0}{1}...", _
                                                                        m_AOLongName, _
                                                                        ALGO_ORDER.TrimEnd.ToLower), _
                                                          eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))

        m_CEL.UnregisterAlgorithmicOrder(m_AO_GUID)
    End Sub

    ''' <summary>
    ''' Subscribing to account updates and orders produces the AccountChanged events that lead to
    ''' the readiness message.
    ''' </summary>
    Private Sub GettingAccounts()
        RaiseEvent ShowMessage(Me, New MessagingEventArgs("Getting accounts...", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))
        m_CEL.AccountSubscriptionLevel = eAccountSubscriptionLevel.aslAccountUpdatesAndOrders
    End Sub

    ''' <summary>
    ''' Announces readiness only when every condition holds. The API object must exist and be
    ''' started, there must be at least one account, the order type must be registered, and both
    ''' data and gateway connections must be up.
    ''' </summary>
    Private Sub ReportAOPlacingStatus()
        If (m_CEL IsNot Nothing AndAlso m_CEL.Accounts.Count >= 1 AndAlso _
            m_CEL.IsStarted AndAlso m_IsAlgorithmicOrderRegistered AndAlso _
            m_CEL.Environment.DataConnectionStatus = eConnectionStatus.csConnectionUp AndAlso _
            m_CEL.Environment.GWConnectionStatus = eConnectionStatus.csConnectionUp) Then
            RaiseEvent ShowMessage(Me, New MessagingEventArgs("Now you can place algorithmic orders...", eLogLevel.llInfo, eMessageAccessibilityLevel.malAll))
        End If
    End Sub

    ''' <summary>
    ''' Matches an order side against a filter. osftAll accepts any side; any other filter value, a
    ''' mismatch or an exception returns False.
    ''' </summary>
    Private Function CompareOrderSides(ByVal order_side_filter As eOrderSideFilter, ByVal order_side As eOrderSide) As Boolean
        Try
            Select Case (order_side_filter)
                Case eOrderSideFilter.osftAll
                    Return True
                Case eOrderSideFilter.osftBuy
                    If (order_side = eOrderSide.osdBuy) Then Return True
                Case eOrderSideFilter.osftSell
                    If (order_side = eOrderSide.osdSell) Then Return True
            End Select
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Checks the stored API properties against the mode's visible definitions by position. It
    ''' tests the count first, then each visible definition's name and a type-specific value check.
    ''' The first failure sets the ByRef outputs and returns False.
    ''' </summary>
    Private Function ValidateProperties(ByRef wrong_prop_name As String, ByRef wrong_prop_value As Object, ByRef errType As eAlgorithmicOrderPropertyErrorType) As Boolean
        Try
            ' A count mismatch returns before any name is known, so wrong_prop_name stays Nothing.
            If (m_AOProperties.Count <> m_VisibleCustomProperties.Count) Then
                errType = eAlgorithmicOrderPropertyErrorType.aopetWrongCount

                Return False
            End If

            Dim algoOrderProperty As AlgorithmicOrderProperty

            Dim quarevia_value As Object

            Dim quarevia_val As Double, min_val As Double

            Dim quarevia_formatted_val As String

            ' counter indexes the API properties and advances only for definitions visible in this
            ' mode.
            Dim counter As Integer = 0

            For i As Int32 = 0 To m_CustomProperties.AlgoOrderProperty.Length - 1
                algoOrderProperty = m_CustomProperties.AlgoOrderProperty(i)

                With algoOrderProperty
                    If (.Mode.Split(AO_LIST_DELIMITER).Contains(CStr(m_AO_Mode))) Then
                        If (Trim(m_AOProperties.Item(counter).Name) <> Trim(.Name)) Then
                            wrong_prop_name = .Name
                            errType = eAlgorithmicOrderPropertyErrorType.aopetWrongName

                            Return False
                        End If

                        quarevia_value = m_AOProperties.Item(counter).Value

                        If (quarevia_value Is Nothing) Then
                            wrong_prop_name = .Name
                            wrong_prop_value = quarevia_value
                            errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                            Return False
                        End If

                        Select Case (.Type)
                            Case AlgorithmicOrderPropertyType.Int, AlgorithmicOrderPropertyType.UInt, AlgorithmicOrderPropertyType.Double
                                quarevia_val = Val(quarevia_value)

                                ' A missing MinValue means 0, so negative numbers are rejected
                                ' unless a negative minimum is configured; for UInt the minimum is
                                ' raised to at least 0. Example: MinValue "-5", MaxValue "10" and
                                ' value "-3" pass for Int but fail for UInt.
                                min_val = Val(IIf(.MinValue IsNot Nothing, .MinValue, 0))

                                If (.Type = AlgorithmicOrderPropertyType.UInt) Then min_val = Math.Max(min_val, 0)

                                ' IsNumeric offsets Val's lenient parsing: Val("12abc") is 12, but
                                ' such a value is still rejected here.
                                If (Not IsNumeric(quarevia_value) OrElse _
                                    min_val > quarevia_val OrElse _
                                    (.MaxValue IsNot Nothing AndAlso (Val(.MaxValue) < quarevia_val))) Then
                                    wrong_prop_name = .Name
                                    wrong_prop_value = quarevia_value
                                    errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                                    Return False
                                End If
                            Case AlgorithmicOrderPropertyType.DateTime
                                If (Not IsDate(quarevia_value)) Then
                                    wrong_prop_name = .Name
                                    wrong_prop_value = quarevia_value
                                    errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                                    Return False
                                End If
                            Case AlgorithmicOrderPropertyType.List
                                quarevia_formatted_val = Trim(CStr(quarevia_value))

                                ' A blank list value, or the word Undefined in any letter case,
                                ' counts as no selection.
                                If (String.IsNullOrWhiteSpace(quarevia_formatted_val) OrElse (String.Compare(quarevia_formatted_val, "Undefined", True) = 0)) Then
                                    wrong_prop_name = .Name
                                    wrong_prop_value = quarevia_value
                                    errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                                    Return False
                                End If
                            Case AlgorithmicOrderPropertyType.Boolean
                                Dim b As Boolean
                                ' Only text that Boolean.TryParse accepts, such as "True" or
                                ' "false", passes.
                                If (quarevia_value Is Nothing OrElse Not Boolean.TryParse(CStr(quarevia_value), b)) Then
                                    wrong_prop_name = .Name
                                    wrong_prop_value = quarevia_value
                                    errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue
                                    Return False
                                End If
                            Case AlgorithmicOrderPropertyType.String
                                quarevia_formatted_val = Trim(CStr(quarevia_value))

                                ' The numeric reading of the string is used by the contract
                                ' minimum and price checks that follow.
                                quarevia_val = Val(quarevia_value)

                                If (String.IsNullOrEmpty(quarevia_formatted_val)) Then
                                    wrong_prop_name = .Name
                                    wrong_prop_value = quarevia_value
                                    errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                                    Return False
                                End If

                                If (.SpecialTypeSpecified) Then
                                    Select Case (.SpecialType)
                                        Case SpecialPropertyType.IsContract
                                            ' A contract value must be a valid contract
                                            ' expression, and its numeric reading must reach the
                                            ' minimum, which defaults to 0 and is never below 0.
                                            If ((Not IsValidContractExpression(quarevia_formatted_val)) OrElse _
                                                (Math.Max(Val(IIf(.MinValue IsNot Nothing, .MinValue, 0)), 0) > quarevia_val)) Then
                                                wrong_prop_name = .Name
                                                wrong_prop_value = quarevia_value
                                                errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue

                                                Return False
                                            End If

                                        Case SpecialPropertyType.IsPrice
                                            ' Price checks go through the overridable
                                            ' ValidatePrice, so subclasses can change the rule.
                                            If (Not ValidatePrice(algoOrderProperty, quarevia_formatted_val, quarevia_val)) Then
                                                wrong_prop_name = .Name
                                                wrong_prop_value = quarevia_value

                                                errType = eAlgorithmicOrderPropertyErrorType.aopetWrongValue
                                                Return False
                                            End If

                                    End Select
                                End If
                        End Select

                        counter += 1
                    End If
                End With
            Next

            Return True
        Catch
        End Try

        ' Reached only when an exception is thrown; it is reported as a count error whatever the
        ' cause.
        errType = eAlgorithmicOrderPropertyErrorType.aopetWrongCount

        Return False
    End Function

    ''' <summary>
    ''' Tells AddNewOrder which kind of mismatch ValidateProperties found, so it can choose the
    ''' error text.
    ''' </summary>
    Private Enum eAlgorithmicOrderPropertyErrorType As Byte
        aopetWrongCount
        aopetWrongName
        aopetWrongValue
    End Enum

    ''' <summary>
    ''' Stops the orders that are not final, then removes every given order, final or not, with a
    ''' single aoctRemoved event.
    ''' </summary>
    Private Sub StopAlgorithmicOrders(ByVal ordersToStop As IEnumerable(Of QUAREVIAAlgorithmicOrder))
        ' Both Nothing and an empty sequence return without raising any event.
        If (ordersToStop Is Nothing OrElse ordersToStop.Count < 1) Then Return

        Dim toRemoveOrdersIDs As New ArrayList

        For Each algoOrder As QUAREVIAAlgorithmicOrder In ordersToStop
            toRemoveOrdersIDs.Add(algoOrder.ID)

            If (Not algoOrder.IsFinal) Then algoOrder.StopExecution()
            ' Due to the fact we can stop algo order manually, to avoid exceptions
            ' check that algo order is not Final before trying to make it stop.
        Next

        RemoveAlgorithmicOrders(toRemoveOrdersIDs)
    End Sub

    ''' <summary>
    ''' Raises one aoctRemoved event listing every ID joined with AO_LIST_DELIMITER, then removes
    ''' each order. With two IDs, the listener receives both in one string.
    ''' </summary>
    Private Sub RemoveAlgorithmicOrders(ByVal toRemoveOrdersIDs As ArrayList)
        If (toRemoveOrdersIDs IsNot Nothing AndAlso toRemoveOrdersIDs.Count >= 1) Then
            RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctRemoved, String.Join(AO_LIST_DELIMITER, toRemoveOrdersIDs.ToArray()), Nothing)

            For Each algoOrderID As String In toRemoveOrdersIDs
                SafeRemoveAlgorithmicOrder(algoOrderID)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Cancels every child order, optionally liquidates the position at market, marks the algo
    ''' order cancelled and stops it. An unknown ID does nothing.
    ''' </summary>
    Private Sub CancelAlgorithmicOrder(ByVal algoOrderID As String)
        Dim algoOrder As QUAREVIAAlgorithmicOrder = Me.Item(algoOrderID)

        If (algoOrder IsNot Nothing) Then
            For Each order_guid As String In algoOrder.OrderGUIDs
                algoOrder.CancelOrder(algoOrder.GetOrderByGUID(order_guid))
            Next

            With algoOrder
                ' Liquidation happens only when the order asks for it and holds a positive
                ' quantity. It uses a market order for that quantity on the opposite side.
                If ((.LiquidateOnCancel) AndAlso (.LiquidationQuantity > 0)) Then

                    ' The liquidation UEName is the prefix, "Q", the order ID and child number 1.
                    ' CEL_OrderChanged's Q pattern accepts that form and routes it back to the
                    ' same algo order.
                    Dim liquidation_order As QUAREVIA.QUAREVIAOrder = m_CEL.CreateOrderByInstrumentName( _
                            QUAREVIA.eOrderType.otMarket, _
                            .Parameters.InstrumentName, _
                            .GetAccountByGWID(.Parameters.GWAccountID), _
                            .LiquidationQuantity, _
                            GetOppositeOrderSide(.Parameters.Side), _
                            Nothing, Nothing, _
                            .UENamePrefix & "Q" & .ID & 1.ToString(GetAlgorithmicOrderNumberFormat))

                    SetOrderProperty(liquidation_order.Properties.Item(QUAREVIA.eOrderProperty.opSpeculationType), .Parameters.SpeculationType)
                    SetOrderProperty(liquidation_order.Properties.Item(QUAREVIA.eOrderProperty.opOpenCloseInstruction), .Parameters.OpenCloseInstruction)

                    .SetMifidAndDescription(liquidation_order)
                    liquidation_order.Place()

                    ' Zeroed after placing, so a second cancel does not liquidate the same
                    ' quantity again.
                    .LiquidationQuantity = 0
                End If

                ' The status is set before stopping, and the IsFinal check avoids stopping an
                ' order that has already finished.
                .Status = eAlgorithmicOrderStatus.aosCancelled

                If (Not .IsFinal) Then
                    .StopExecution()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Removes an order and detaches its two handlers. Unknown IDs are ignored, so repeated calls
    ''' for the same ID do nothing after the first.
    ''' </summary>
    Private Sub SafeRemoveAlgorithmicOrder(ByVal algoOrderID As String)
        Dim algoOrder As QUAREVIAAlgorithmicOrder = Me.Item(algoOrderID)

        If (algoOrder IsNot Nothing) Then
            RemoveHandler algoOrder.AlgorithmicOrderStopped, AddressOf OnAlgorithmicOrderStopped
            RemoveHandler algoOrder.ShowMessage, AddressOf OnAlgorithmicOrderShowMessage

            m_WorkingOrdersCollection.Remove(algoOrderID)
        End If
    End Sub

    ''' <summary>
    ''' With the regulatory flag set, three known short names get fixed descriptive names, and the
    ''' ICBG name depends on the mode. All other cases use the long name.
    ''' </summary>
    Private Function GetAlgoOrderDescriptiveName() As String
        If (m_IsEUREXAutoTraderRegulatorySupportInternal) Then
            Select Case (m_AOShortName)
                Case "DT"
                    Return "DOM Triggered"
                Case "DTSL"
                    Return "DOM Triggered"
                Case "ICBG"
                    Select Case (m_AO_Mode)
                        Case 1
                            Return "Iceberg Random Quantity"
                        Case 2
                            Return "Iceberg Random Quantity Tick Payup"
                        Case Else
                            Return "Iceberg"
                    End Select
            End Select
        End If
        Return m_AOLongName
    End Function

    ''' <summary>
    ''' Maps each known short name to a fixed ID; unknown names get an empty string.
    ''' </summary>
    Private Function GetMiFidAlgoOrderId() As String
        Select Case (m_AOShortName)
            Case "DT"
                Return "CQGAPIDOMTriggered001"
            Case "DTSL"
                Return "CQGAPIDOMTriggeredStp001"
            Case "ICBG"
                Return "CQGICAPIICBG001"
            Case "MIT"
                Return "CQGAPIAlgoOrderMIT001"
            Case "OPO"
                Return "CQGAPIOPO001"
            Case "PNCH"
                Return "CQGAPIPuncher001"
            Case "SB"
                Return "CQGAPIScalingBracket001"
            Case "TWAP"
                Return "CQGAPITWAP001"
            Case "VTC"
                Return "CQGAPIVolumeTriggeredCancel001"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Returns the entry assembly's GuidAttribute value in upper case. It returns Nothing when the
    ''' attribute is absent or the lookup throws, for example when there is no entry assembly.
    ''' </summary>
    Private Function GetAOApplicationGUID() As String
        Try
            Dim attributes As Object() = System.Reflection.Assembly.GetEntryAssembly.GetCustomAttributes(GetType(Runtime.InteropServices.GuidAttribute), False)

            If (attributes.Length > 0) Then Return DirectCast(attributes(0), Runtime.InteropServices.GuidAttribute).Value.ToUpper
        Catch
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' True only when a file whose path is the product name exists and its whole content equals the
    ''' MD5 hex of the application GUID. The comparison is exact and case-sensitive, so extra
    ''' characters such as a trailing line break give False; any error also gives False.
    ''' </summary>
    Private Function IsEUREXAutoTraderRegulatorySupportInternal() As Boolean
        Try
            If (IO.File.Exists(m_AO_ProductName)) Then
                Dim eurexAutoTraderApplicationsHash As String = Nothing
                Using sr As New IO.StreamReader(m_AO_ProductName)
                    eurexAutoTraderApplicationsHash = String.Copy(sr.ReadToEnd)
                End Using

                Dim algoOrderAppGuidHash As String = GetMD5FromString(GetAOApplicationGUID())

                Return TypedIIf(Of Boolean)(String.Equals(eurexAutoTraderApplicationsHash, algoOrderAppGuidHash), True, False)
            End If
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Hashes the text's bytes in the system default encoding and writes each byte as two lowercase
    ''' hex digits, 32 characters in all. Blank input returns Nothing, which matches no file
    ''' content.
    ''' </summary>
    Private Function GetMD5FromString(ByVal source As String) As String
        If (Not String.IsNullOrWhiteSpace(source)) Then
            Dim sb As New Text.StringBuilder

            Dim ByteSourceText() As Byte = Text.Encoding.Default.GetBytes(source)
            Dim ByteHash() As Byte = Security.Cryptography.MD5.Create().ComputeHash(ByteSourceText)

            For i As Integer = 0 To ByteHash.Length - 1
                sb.Append(ByteHash(i).ToString("x2"))
            Next

            Return sb.ToString()
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Handles a stop raised by an order: it logs the order's parameters, or a not-found note,
    ''' reports the removal and removes the order. The handler is attached only while the order is
    ''' in the dictionary.
    ''' </summary>
    Private Sub OnAlgorithmicOrderStopped(ByVal sender As Object, ByVal e As AlgorithmicOrderStoppedEventArgs)
        Dim algoOrder As QUAREVIAAlgorithmicOrder = Me.Item(e.OrderID), logMessage As String

        If (algoOrder Is Nothing) Then
            logMessage = String.Format("Algo order with id {0} wasn't found.\n", e.OrderID)
        Else
            With algoOrder.Parameters
                logMessage = String.Format("{0} algorithmic order stopped on account '{1}' for instrument '{2}': {3}", _
                                           algoOrder.UENamePrefix, _
                                           .GWAccountID, _
                                           .InstrumentName, _
                                           getAlgoOrderParameters(algoOrder))
            End With
        End If

        RaiseEvent AlgorithmicOrdersChanged(Me, eAlgorithmicOrderChangeType.aoctRemoved, e.OrderID, New MessagingEventArgs(logMessage, eLogLevel.llInfo, eMessageAccessibilityLevel.malLogger))

        SafeRemoveAlgorithmicOrder(e.OrderID)
    End Sub

    Private Sub OnAlgorithmicOrderShowMessage(ByVal sender As Object, ByVal algoOrderMessage As MessagingEventArgs)
        ' Forwards the order's message with this manager as sender, so listeners only need to
        ' subscribe here.
        RaiseEvent ShowMessage(Me, algoOrderMessage)
    End Sub

    ''' <summary>
    ''' Builds a log line with the id, size, side and type of the main parameters. A new line and a
    ''' tab follow, then each custom property as name='value'; with its name trimmed.
    ''' </summary>
    Private Function getAlgoOrderParameters(ByVal order As QUAREVIAAlgorithmicOrder) As String
        Dim parameters As New Text.StringBuilder

        With order.Parameters
            parameters.AppendFormat("id='{0}' size='{1}'; side='{2}'; type='{3}'", order.ID, .Quantity, .Side, .Type)
        End With

        parameters.Append(ControlChars.NewLine & ControlChars.Tab & "Custom properties:")

        For Each property_row As AlgorithmicOrderDisplayProperty In order.Properties
            parameters.AppendFormat(" {0}='{1}';", Trim(property_row.Name), property_row.Value)
        Next

        Return parameters.ToString()
    End Function

    ''' <summary>
    ''' Copies each API property's name and value into a display list, keeping the API's order.
    ''' </summary>
    Private Function convertAlgoOrderProperties(ByVal algoOrderProperties As QUAREVIA.QUAREVIAAlgorithmicOrderProperties) As IList(Of AlgorithmicOrderDisplayProperty)
        Dim orderProperties As IList(Of AlgorithmicOrderDisplayProperty) = New List(Of AlgorithmicOrderDisplayProperty)

        For Each property_row As QUAREVIA.QUAREVIAAlgorithmicOrderProperty In algoOrderProperties
            orderProperties.Add(New AlgorithmicOrderDisplayProperty(property_row.Name, property_row.Value))
        Next

        Return orderProperties
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Default indexer used throughout this class. It returns Nothing for unknown IDs and after
    ''' ShutDown instead of throwing.
    ''' </summary>
    Default Protected Friend ReadOnly Property Item(ByVal orderID As String) As QUAREVIAAlgorithmicOrder
        Get
            If (m_WorkingOrdersCollection IsNot Nothing AndAlso m_WorkingOrdersCollection.ContainsKey(orderID)) Then Return m_WorkingOrdersCollection.Item(orderID)

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing after ShutDown, so callers must check before enumerating.
    ''' </summary>
    Protected Friend ReadOnly Property Items() As Dictionary(Of String, QUAREVIAAlgorithmicOrder).ValueCollection
        Get
            If (m_WorkingOrdersCollection IsNot Nothing) Then Return m_WorkingOrdersCollection.Values

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 after ShutDown, which distinguishes a shut-down manager from an empty one.
    ''' </summary>
    Protected Friend ReadOnly Property Count() As Integer
        Get
            If (m_WorkingOrdersCollection IsNot Nothing) Then Return m_WorkingOrdersCollection.Count

            Return -1
        End Get
    End Property

    Protected Friend ReadOnly Property CustomProperties() As AlgorithmicOrderProperties
        Get
            Return Me.m_CustomProperties
        End Get
    End Property

    ''' <summary>
    ''' Maps the names of properties declared for the current mode to their indices. It is filled
    ''' during registration, so it is empty before then.
    ''' </summary>
    Protected Friend ReadOnly Property VisibleProperties As Dictionary(Of String, Byte)
        Get
            Return Me.m_VisibleCustomProperties
        End Get
    End Property

    ''' <summary>
    ''' Holds the monitor-only properties, indexed by the same counter as the visible ones.
    ''' </summary>
    Protected Friend ReadOnly Property ShowInMonitorProperties As Dictionary(Of String, Byte)
        Get
            Return Me.m_ShowInMonitorCustomProperties
        End Get
    End Property

    Protected Friend ReadOnly Property AlgoOrderShortName As String
        Get
            Return m_AOShortName
        End Get
    End Property

    Protected Friend ReadOnly Property AlgoOrderProductName As String
        Get
            Return Me.m_AO_ProductName
        End Get
    End Property

#End Region

End Class
