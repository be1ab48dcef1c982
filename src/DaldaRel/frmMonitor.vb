' Shows the working algorithmic orders from a shared working-orders collection in a list view, one
' row per order keyed by its ID, with fixed columns followed by extra property columns. On load
' the form builds the extra column headers once, then fills the list by passing each working,
' non-final order through UpdateAlgorithmicOrder as an addition. UpdateAlgorithmicOrder is public,
' so code outside the form can add, refresh or remove a single row, and it finds rows through
' GetOrdersListViewItem. The cancel buttons and menu items pass order IDs to the collection and
' then recompute which cancel controls are enabled.
Imports QUAREVIA
Imports System.ComponentModel
Imports DaldaRel.modConstantsAndEnums

Partial Public Class frmMonitor

#Region "Declarations"
    ''' <summary>
    ''' Set by the constructor. It supplies the orders and the property-column definitions, and it
    ''' receives every cancel request.
    ''' </summary>
    Private m_WorkingOrders As QUAREVIAWorkingOrders
    ''' <summary>
    ''' Holds pairs of a property name and its byte value, filled only on the first load. Their
    ''' order sets the order of the columns after the fixed ones.
    ''' </summary>
    Private m_MonitorColumnHeaders As New List(Of Tuple(Of String, Byte))
#End Region

#Region "Nested Types"
    ''' <summary>
    ''' Values 0 to 10 are used directly as SubItems indices, so their order matters; index 0, the
    ''' order ID, is the item's own Text.
    ''' </summary>
    Private Enum eOrdersListColumns As Byte
        olcAlgoOrderID
        olcStatus
        olcFCMAccountID
        olcAccountName
        olcInstrumentFullName
        olcSide
        olcType
        olcLimitPrice
        olcStopPrice
        olcTotalQuantity
        olcFilledQuantity
    End Enum
#End Region

#Region "Subs and Functions"
    Private Function GetOrdersListViewItem(ByVal algoOrderID As String, Optional ByVal createIfNotExists As Boolean = False) As ListViewItem
        Try
            If String.IsNullOrWhiteSpace(algoOrderID) Then
                Return Nothing
            End If

            ' Find matches only the item's Name key, which is set to the order ID when the row is
            ' created, so the first match is the row.
            Dim foundItems() As ListViewItem = lsvOrders.Items.Find(algoOrderID, False)

            If (foundItems IsNot Nothing) AndAlso (foundItems.Length > 0) Then
                Return foundItems(0)
            End If

            If Not createIfNotExists Then
                Return Nothing
            End If

            Dim newItem As New ListViewItem

            With newItem
                .Name = algoOrderID
                .Text = algoOrderID
                ' With 11 fixed columns and 3 headers this gives 14. A new item starts with one
                ' sub-item, its text, so the loop adds 13 blanks and indices run up to 13, which
                ' is olcFilledQuantity plus 3.
                Dim subItemsCount As Integer = [Enum].GetNames(GetType(eOrdersListColumns)).Length + m_MonitorColumnHeaders.Count
                If (subItemsCount > 0) Then
                    While (.SubItems.Count < subItemsCount)
                        .SubItems.Add(CStr(Nothing))
                    End While
                End If
            End With

            Return lsvOrders.Items.Add(newItem)
        Catch
        End Try

        ' Reached only when an exception was swallowed, so callers see Nothing and just exit.
        Return Nothing
    End Function

    ''' <summary>
    ''' Cancel all needs at least one row, cancel checked needs a checked row, and the single-order
    ''' menu item needs a selection.
    ''' </summary>
    Private Sub ChangeControlsStatuses()
        btnCancelAllOrders.Enabled = (lsvOrders.Items.Count > 0)
        tsmiCancelAllOrders.Enabled = btnCancelAllOrders.Enabled
        btnCancelCheckedOrders.Enabled = (lsvOrders.CheckedItems.Count > 0)
        tsmiCancelOrder.Enabled = (lsvOrders.SelectedItems.Count > 0)
    End Sub

    Private Sub DisplayWorkingOrders()
        ' Clearing first drops rows for orders that are no longer in the collection.
        lsvOrders.Items.Clear()

        If (m_WorkingOrders.Items Is Nothing) OrElse (m_WorkingOrders.Count < 1) Then
            Exit Sub
        End If

        ' Passing refreshAll as True skips the per-row control update; one call after the loop
        ' covers all rows.
        For Each curAlgoOrder In (From algo_order In m_WorkingOrders.Items Where (algo_order.IsWorking And Not algo_order.IsFinal) Select algo_order)
            UpdateAlgorithmicOrder(curAlgoOrder.ID, eAlgorithmicOrderChangeType.aoctAdded, True)
        Next

        ChangeControlsStatuses()
    End Sub
#End Region

#Region "Constructors and Destructor"
    Public Sub New(ByVal curWorkingOrders As QUAREVIAWorkingOrders)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WorkingOrders = curWorkingOrders

    End Sub
#End Region

#Region "Event Handlers"
    Public Sub UpdateAlgorithmicOrder(ByVal algoOrderID As String, ByVal changeType As eAlgorithmicOrderChangeType, Optional ByVal refreshAll As Boolean = False)
        If String.IsNullOrWhiteSpace(algoOrderID) Then
            Exit Sub
        End If

        ' Only an Added change may create a row, so updates or removals for an ID that isn't
        ' listed are ignored.
        Dim orderItem As ListViewItem = GetOrdersListViewItem(algoOrderID, (changeType = eAlgorithmicOrderChangeType.aoctAdded))

        If (orderItem Is Nothing) Then
            Exit Sub
        End If

        If (changeType = eAlgorithmicOrderChangeType.aoctRemoved) Then
            lsvOrders.Items.Remove(orderItem)
            ChangeControlsStatuses()

            Exit Sub
        End If

        ' If the collection no longer holds the ID, the row keeps its earlier values.
        Dim curAlgoOrder As QUAREVIAAlgorithmicOrder = m_WorkingOrders.Item(algoOrderID)

        If (curAlgoOrder Is Nothing) Then
            Exit Sub
        End If

        Dim account As QUAREVIA.QUAREVIAAccount = curAlgoOrder.GetAccountByGWID(curAlgoOrder.Parameters.GWAccountID)
        ' N_A stays in both columns when no account matches the order's gateway account ID.
        Dim fcmID As String = N_A
        Dim accountName As String = N_A

        If (account IsNot Nothing) Then
            fcmID = account.FcmAccountID
            accountName = account.GWAccountName
        End If

        Dim quantity As Double = curAlgoOrder.GetQuantity

        With orderItem
            ' This drops the first three characters of the enum name. A name of fewer than three
            ' characters would make Substring throw.
            .SubItems(eOrdersListColumns.olcStatus).Text = curAlgoOrder.Status.ToString.Substring(3)
            .SubItems(eOrdersListColumns.olcFCMAccountID).Text = fcmID
            .SubItems(eOrdersListColumns.olcAccountName).Text = accountName
            .SubItems(eOrdersListColumns.olcInstrumentFullName).Text = curAlgoOrder.Parameters.InstrumentName
            .SubItems(eOrdersListColumns.olcSide).Text = curAlgoOrder.Parameters.Side.ToString.Substring(3)
            ' Type drops two leading characters, while status and side drop three.
            .SubItems(eOrdersListColumns.olcType).Text = curAlgoOrder.Parameters.Type.ToString.Substring(2)
            .SubItems(eOrdersListColumns.olcLimitPrice).Text = curAlgoOrder.GetLimitDisplayPrice
            .SubItems(eOrdersListColumns.olcStopPrice).Text = curAlgoOrder.GetStopDisplayPrice
            .SubItems(eOrdersListColumns.olcTotalQuantity).Text = CStr(quantity)
            .SubItems(eOrdersListColumns.olcFilledQuantity).Text = CStr(curAlgoOrder.FilledQuantity)

            ' If the order has more show-in-monitor properties than the collection has visible
            ' properties, columns are filled by header name; otherwise they are filled by position
            ' from Properties. Either way, i = 1 writes sub-item 11, the first extra column.
            If (curAlgoOrder.ShowInMonitorProperties.Count > m_WorkingOrders.VisibleProperties.Count) Then
                For i As Integer = 1 To m_MonitorColumnHeaders.Count
                    .SubItems(eOrdersListColumns.olcFilledQuantity + i).Text = curAlgoOrder.ShowInMonitorProperties(m_MonitorColumnHeaders(i - 1).Item1)
                Next
            ElseIf (m_WorkingOrders.VisibleProperties.Count > 0) Then
                For i As Integer = 1 To m_WorkingOrders.VisibleProperties.Count
                    .SubItems(eOrdersListColumns.olcFilledQuantity + i).Text = CStr(curAlgoOrder.Properties(i - 1).Value)
                Next
            End If
        End With

        If Not refreshAll Then
            ChangeControlsStatuses()
        End If
    End Sub

    Private Sub frmMonitor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Text = m_WorkingOrders.AlgoOrderShortName + " Algorithmic Orders Monitor"

            ' The header list lives on the form, so a later load reuses it and adds no columns
            ' twice.
            If (m_MonitorColumnHeaders.Count < 1) Then

                For Each colID As String In m_WorkingOrders.VisibleProperties.Keys
                    m_MonitorColumnHeaders.Add(New Tuple(Of String, Byte)(colID, m_WorkingOrders.VisibleProperties(colID)))
                Next

                For Each colID As String In m_WorkingOrders.ShowInMonitorProperties.Keys
                    ' The byte value is the insert position among the visible-property headers. A
                    ' value larger than the list's current count makes Insert throw, and the
                    ' message box below reports it.
                    m_MonitorColumnHeaders.Insert(m_WorkingOrders.ShowInMonitorProperties(colID), New Tuple(Of String, Byte)(colID, m_WorkingOrders.ShowInMonitorProperties(colID)))
                Next

                For Each colHeader In m_MonitorColumnHeaders
                    ' The column key is the property name, which is also the key the update code
                    ' uses to look up values.
                    If Not lsvOrders.Columns.ContainsKey(colHeader.Item1) Then
                        lsvOrders.Columns.Add(colHeader.Item1, colHeader.Item1, 75, HorizontalAlignment.Center, -1)
                    End If
                Next
            End If

            DisplayWorkingOrders()
        Catch ex As Exception
            ' Any failure while building headers or rows ends up here, and the list may be left
            ' partly filled.
            MessageBox.Show(String.Format("Failed to load order's monitor: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lsvOrders_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lsvOrders.ItemChecked
        btnCancelCheckedOrders.Enabled = (lsvOrders.CheckedItems.Count > 0)
    End Sub

    Private Sub lsvOrders_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lsvOrders.SelectedIndexChanged
        tsmiCancelOrder.Enabled = (lsvOrders.SelectedItems.Count > 0)
    End Sub

    ' Cancels checked orders
    Private Sub btnCancelCheckedOrders_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelCheckedOrders.Click
        ' Rows are not removed here; in this form a row goes away only when a Removed change
        ' arrives.
        For Each currentItem As ListViewItem In lsvOrders.CheckedItems
            m_WorkingOrders.Cancel(currentItem.Name)
            currentItem.Checked = False
        Next

        ChangeControlsStatuses()
    End Sub

    ' Cancels all orders
    Private Sub CancelAllOrders_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelAllOrders.Click, tsmiCancelAllOrders.Click
        ' Every row is unchecked before the collection cancels all orders.
        For Each currentItem As ListViewItem In lsvOrders.Items
            currentItem.Checked = False
        Next

        m_WorkingOrders.CancelAll()
        ChangeControlsStatuses()
    End Sub

    Private Sub tsmiCancelOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiCancelOrder.Click
        ' The context menu cancels the selected rows, not the checked ones.
        For Each currentItem As ListViewItem In lsvOrders.SelectedItems
            m_WorkingOrders.Cancel(currentItem.Name)
            currentItem.Checked = False
        Next

        ChangeControlsStatuses()
    End Sub
#End Region

End Class
