''' <summary>
''' Serializable, xsd-generated enum that marks a property as contract-related or price-related.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum SpecialPropertyType
    IsContract
    IsPrice
End Enum
