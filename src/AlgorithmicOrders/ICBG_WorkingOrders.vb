''' <summary>
''' The ICBG working orders: each added order's instrument is subscribed, so the order gets its
''' market prices and the monitor its limit and stop prices.
''' </summary>
Public Class ICBG_WorkingOrders
    Inherits QUAREVIAWorkingOrders

    Public Overrides Sub AddNewOrder(ByVal new_algo_order As QUAREVIAAlgorithmicOrder)
        ' The base throws when the order is refused, so only an added order is subscribed.
        MyBase.AddNewOrder(new_algo_order)

        SubscribeInstrument(new_algo_order.Parameters.InstrumentName)
    End Sub
End Class
