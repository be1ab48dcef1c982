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

End Class
