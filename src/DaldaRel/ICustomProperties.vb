''' <summary>
''' Contract for holders of custom properties, where the short name is write-only and the change
''' state is read-only.
''' </summary>
Public Interface ICustomProperties
    WriteOnly Property AOShortName As String
    Property CustomProperties As AlgorithmicOrderProperties
    ReadOnly Property HasChanges As Boolean
End Interface
