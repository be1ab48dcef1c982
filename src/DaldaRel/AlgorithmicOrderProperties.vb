' Maps an XML document of algorithmic order settings to objects for XmlSerializer. The root class
' carries a byte instance number and four Boolean flags as attributes, and holds a list of
' per-property descriptions. Each description has its type, unit and default, minimum and maximum
' values as child elements, and its name, mode, monitor flag, spacing and optional special type as
' attributes. Both classes only store values and do no checks.
Option Explicit On
Option Strict On

Imports System.Xml.Serialization

''' <summary>
''' The root element is named AlgoOrderProperties in no namespace, and IsNullable lets a Nothing
''' root be written as an empty element marked xsi:nil.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 XmlRootAttribute("AlgoOrderProperties", Namespace:="", IsNullable:=True)> _
Public Class AlgorithmicOrderProperties
    ''' <summary>
    ''' XmlElement with no wrapper writes each array item as a repeated AlgoOrderProperty element
    ''' directly under the root. When no such elements are read, the array stays Nothing.
    ''' </summary>
    <XmlElementAttribute("AlgoOrderProperty")> _
    Public Property AlgoOrderProperty() As AlgorithmicOrderProperty()
        Get
            Return Me.algoOrderPropertyField
        End Get
        Set(ByVal value As AlgorithmicOrderProperty())
            Me.algoOrderPropertyField = value
        End Set
    End Property

    ''' <summary>
    ''' The default is given as a Byte so the serializer compares like types and skips writing
    ''' Instance when it is 0.
    ''' </summary>
    <XmlAttributeAttribute(), _
      System.ComponentModel.DefaultValueAttribute(GetType(Byte), "0")> _
    Public Property Instance() As Byte
        Get
            Return Me.instanceField
        End Get
        Set(ByVal value As Byte)
            Me.instanceField = value
        End Set
    End Property

    ''' <summary>
    ''' These four flags share one pattern: a false value is not written, and a missing attribute
    ''' reads back as false.
    ''' </summary>
    <XmlAttributeAttribute(), _
      System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property UsesInstrument() As Boolean
        Get
            Return Me.usesInstrumentField
        End Get
        Set(ByVal value As Boolean)
            Me.usesInstrumentField = value
        End Set
    End Property

    <XmlAttributeAttribute(), _
      System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property UsesStrategyDefinition() As Boolean
        Get
            Return Me.usesStrategyDefinitionField
        End Get
        Set(ByVal value As Boolean)
            Me.usesStrategyDefinitionField = value
        End Set
    End Property

    <XmlAttributeAttribute(), _
      System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property UsesOrder() As Boolean
        Get
            Return Me.usesOrderField
        End Get
        Set(ByVal value As Boolean)
            Me.usesOrderField = value
        End Set
    End Property

    <XmlAttributeAttribute(), _
      System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property DOMSubscribtion() As Boolean
        Get
            Return Me.dOMSubscribtionField
        End Get
        Set(ByVal value As Boolean)
            Me.dOMSubscribtionField = value
        End Set
    End Property

    Private algoOrderPropertyField() As AlgorithmicOrderProperty

    ''' <summary>
    ''' Each field initializer matches its DefaultValue, so an attribute left out of the XML reads
    ''' back as the same default the serializer skips on write.
    ''' </summary>
    Private instanceField As Byte = 0

    Private usesInstrumentField As Boolean = False

    Private usesStrategyDefinitionField As Boolean = False

    Private usesOrderField As Boolean = False

    Private dOMSubscribtionField As Boolean = False
End Class

'''<summary>
'''Describes one property of an algorithmic order
'''</summary>
<Serializable(), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class AlgorithmicOrderProperty

''' <summary>
''' Written as a child element with no default or Specified switch, so its enum value always appears
''' in the output.
''' </summary>
Public Property Type() As AlgorithmicOrderPropertyType
    Get
        Return Me.typeField
    End Get
    Set(ByVal value As AlgorithmicOrderPropertyType)
        Me.typeField = value
    End Set
End Property

Public Property Unit() As String
    Get
        Return Me.unitField
    End Get
    Set(ByVal value As String)
        Me.unitField = value
    End Set
End Property

''' <summary>
''' Unlike Unit, MinValue and MaxValue, which are left out when Nothing, a Nothing DefValue is still
''' written as an empty element marked xsi:nil.
''' </summary>
<XmlElementAttribute(IsNullable:=True)> _
Public Property DefValue() As String
    Get
        Return Me.defValueField
    End Get
    Set(ByVal value As String)
        Me.defValueField = value
    End Set
End Property

''' <summary>
''' Bounds are kept as plain text and are neither parsed nor checked against DefValue.
''' </summary>
Public Property MinValue() As String
    Get
        Return Me.minValueField
    End Get
    Set(ByVal value As String)
        Me.minValueField = value
    End Set
End Property

Public Property MaxValue() As String
    Get
        Return Me.maxValueField
    End Get
    Set(ByVal value As String)
        Me.maxValueField = value
    End Set
End Property

<XmlAttributeAttribute()> _
Public Property Name() As String
    Get
        Return Me.nameField
    End Get
    Set(ByVal value As String)
        Me.nameField = value
    End Set
End Property

''' <summary>
''' Mode is a string whose default is the text "0", so a value of "00" is written out.
''' </summary>
<XmlAttributeAttribute(), _
 System.ComponentModel.DefaultValueAttribute("0")> _
Public Property Mode() As String
    Get
        Return Me.modeField
    End Get
    Set(ByVal value As String)
        Me.modeField = value
    End Set
End Property

''' <summary>
''' This flag defaults to true. An absent attribute reads as true, and only false is written.
''' </summary>
<XmlAttributeAttribute(), _
 System.ComponentModel.DefaultValueAttribute(True)> _
Public Property ShowInMonitor() As Boolean
    Get
        Return Me.showInMonitorField
    End Get
    Set(ByVal value As Boolean)
        Me.showInMonitorField = value
    End Set
End Property

<XmlAttributeAttribute(), _
 System.ComponentModel.DefaultValueAttribute(GetType(Byte), "0")> _
Public Property Spaces() As Byte
    Get
        Return Me.spacesField
    End Get
    Set(ByVal value As Byte)
        Me.spacesField = value
    End Set
End Property

<XmlAttributeAttribute()> _
Public Property SpecialType() As SpecialPropertyType
    Get
        Return Me.specialTypeField
    End Get
    Set(ByVal value As SpecialPropertyType)
        Me.specialTypeField = value
    End Set
End Property

''' <summary>
''' XmlSerializer reads this pair by its name: SpecialType is written only when this is true, and
''' reading the attribute sets it to true.
''' </summary>
<XmlIgnoreAttribute()> _
Public Property SpecialTypeSpecified() As Boolean
    Get
        Return Me.specialTypeFieldSpecified
    End Get
    Set(ByVal value As Boolean)
        Me.specialTypeFieldSpecified = value
    End Set
End Property

Private typeField As AlgorithmicOrderPropertyType

Private unitField As String

Private defValueField As String

Private minValueField As String

Private maxValueField As String

Private nameField As String

Private modeField As String = "0"

Private showInMonitorField As Boolean = True

Private spacesField As Byte = 0

Private specialTypeField As SpecialPropertyType

''' <summary>
''' This starts false, so setting SpecialType alone does not write it; the caller must also set
''' SpecialTypeSpecified.
''' </summary>
Private specialTypeFieldSpecified As Boolean
End Class
