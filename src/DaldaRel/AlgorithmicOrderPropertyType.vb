''' <summary>
''' Serializable, xsd-generated enum of the value kinds an algorithmic order property may take.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum AlgorithmicOrderPropertyType
    Int
    UInt
    [Double]
    [String]
    DateTime
    [Boolean]
    List
End Enum
