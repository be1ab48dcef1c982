' Converts the text of algorithmic order settings into numbers and typed values, and handles the
' files those settings live in. Price and contract strings are classified with simple character
' tests: a price without a decimal separator is in ticks, and a count ending in PERCENT is a share
' of a total. Regex checks confirm that the strings are well formed before they are used. Every
' file path is built from the local application data folder plus the running executable's name,
' and the config and XML helpers read and write files under that folder. The XML readers can
' validate the data against an XSD schema before deserializing it.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Configuration

Public Module modAlgorithmicOrderHelper
    ''' <summary>
    ''' Holds an immutable name and value pair for showing one order property.
    ''' </summary>
    Public Structure AlgorithmicOrderDisplayProperty
        Public Sub New(ByVal name As String, ByVal value As Object)
            m_Name = name
            m_Value = value
        End Sub

        Private m_Name As String
        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        Private m_Value As Object
        Public ReadOnly Property Value() As Object
            Get
                Return m_Value
            End Get
        End Property
    End Structure

    Public Structure AlgorithmicOrderPrice
        ''' <summary>
        ''' Whether the price is in ticks comes from the caller's flag, not from the string itself;
        ''' IsPriceInTicks can supply that flag.
        ''' </summary>
        Public Sub New(ByVal algorithmicOrderPropertyValue As String, ByVal isPriceInTicks As Boolean)
            m_Value = algorithmicOrderPropertyValue
            m_Type = TypedIIf(isPriceInTicks, eAlgorithmicOrderPriceType.aoptTicks, eAlgorithmicOrderPriceType.aoptCurrency)
        End Sub

        ''' <summary>
        ''' A currency value goes through the instrument's display conversion, and a tick count is
        ''' multiplied by TickSize. When a side is given, the ticks become an offset from the market
        ''' price: buying goes below it and selling goes above it. For example, with "3" ticks, a
        ''' TickSize of 0.25 and a trade at 100, a buy gives 99.25 and a sell gives 100.75. A
        ''' missing instrument or any exception gives NaN.
        ''' </summary>
        Public Function GetCorrectPrice(ByVal curInstrument As QUAREVIA.QUAREVIAInstrument, _
                                        Optional ByVal sideToCalculateFromMarket As QUAREVIA.eOrderSide = QUAREVIA.eOrderSide.osdUndefined) As Double
            Try
                If Not curInstrument Is Nothing Then
                    With curInstrument
                        If eAlgorithmicOrderPriceType.aoptCurrency = m_Type Then
                            Return .FromDisplayPrice(m_Value)
                        Else
                            ' Val reads only the leading number, so a string that does not start
                            ' with a number counts as zero ticks.
                            Dim curValue As Double = Val(m_Value)
                            If QUAREVIA.eOrderSide.osdUndefined = sideToCalculateFromMarket Then
                                Return curValue * .TickSize
                            Else
                                ' Without a valid trade, ask or bid the price stays NaN.
                                Dim marketPrice As Double = Double.NaN
                                ' The market reference is chosen in this order: last trade first,
                                ' then ask, then bid.
                                If .Trade.IsValid Then
                                    marketPrice = .Trade.Price
                                ElseIf .Ask.IsValid Then
                                    marketPrice = .Ask.Price
                                ElseIf .Bid.IsValid Then
                                    marketPrice = .Bid.Price
                                End If

                                Return marketPrice + CInt(IIf(sideToCalculateFromMarket = QUAREVIA.eOrderSide.osdBuy, -1, 1)) * curValue * .TickSize
                            End If
                        End If
                    End With
                End If
            Catch
            End Try

            Return Double.NaN
        End Function

        Private m_Value As String
        Public ReadOnly Property Value() As String
            Get
                Return m_Value
            End Get
        End Property

        Private m_Type As eAlgorithmicOrderPriceType
        Public ReadOnly Property Type() As eAlgorithmicOrderPriceType
            Get
                Return m_Type
            End Get
        End Property
    End Structure

    Public Structure AlgorithmicOrderContractsCount
        ''' <summary>
        ''' Val takes the leading number, so "25%" stores 25 with the percent type, and "25" stores
        ''' 25 as a plain contract count.
        ''' </summary>
        Public Sub New(ByVal algorithmicOrderPropertyValue As Object)
            m_Value = Val(algorithmicOrderPropertyValue)
            m_Type = TypedIIf(IsContractsCountInPercent(CStr(algorithmicOrderPropertyValue)), eAlgorithmicOrderContractsCountType.aocctPercent, eAlgorithmicOrderContractsCountType.aocctContracts)
        End Sub

        Private m_Value As Double
        Public ReadOnly Property Value() As Double
            Get
                Return m_Value
            End Get
        End Property

        Private m_Type As eAlgorithmicOrderContractsCountType
        Public ReadOnly Property Type() As eAlgorithmicOrderContractsCountType
            Get
                Return m_Type
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' The type must have a public parameterless constructor; without one, GetConstructor returns
    ''' Nothing and Invoke fails.
    ''' </summary>
    Public Function CreateInstance(Of T)(ByVal inputType As Type) As T
        Return DirectCast(inputType.GetConstructor(System.Type.EmptyTypes).Invoke(Nothing), T)
    End Function

    ''' <summary>
    ''' Gives IIf a typed result. Both arguments are evaluated before the choice is made, as with
    ''' any function call.
    ''' </summary>
    Public Function TypedIIf(Of T)(ByVal condition As Boolean, ByVal truePart As T, ByVal falsePart As T) As T
        Return DirectCast(IIf(condition, truePart, falsePart), T)
    End Function

    ''' <summary>
    ''' The search includes nested child controls. A control that exists but has a different type
    ''' returns Nothing. A missing name fails at the (0) index, and that error is rethrown wrapped
    ''' in the algorithmic order exception.
    ''' </summary>
    Public Function GetStrongTypedControlByName(Of T As Control)(curWindowsForm As Form, curControlName As String) As T
        Try
            Dim curControl = curWindowsForm.Controls.Find(curControlName, True)(0)
            If (Not curControl Is Nothing) AndAlso (TypeOf (curControl) Is T) Then
                Return DirectCast(curControl, T)
            End If
        Catch ex As Exception
            Throw New QUAREVIAAlgorithmicOrderException("Invalid windows forms control cast.", ex)
        End Try

        Return Nothing
    End Function

    Public Function ToEnum(Of T)(ByVal input As String, Optional ByVal prefix As String = Nothing) As T
        ' The prefix is joined to the name and the match ignores case, so ToEnum(Of
        ' eOrderSide)("buy", "osd") gives osdBuy. An unknown name throws.
        Return CType([Enum].Parse(GetType(T), prefix & input, True), T)
    End Function

    Private Function Escape(ByVal input As String) As String
        ' Spaces become NUL characters, so a value with a space fails the digit patterns, e.g.
        ' "5 %" is no valid contract expression.
        Return input.Replace(Space(1), vbNullChar)
    End Function

    Private Function IsMatchRegEx(ByVal input As String, ByVal pattern As String) As Boolean
        Try
            ' IgnorePatternWhitespace makes the patterns ignore their own literal spaces. Input
            ' spaces are turned into NUL characters by Escape, so they can never match a space in
            ' a pattern.
            Const options As RegexOptions = RegexOptions.Singleline Or _
                                            RegexOptions.IgnorePatternWhitespace Or _
                                            RegexOptions.IgnoreCase
            ' The regex is built again on every call. A malformed pattern or input is caught and
            ' reported as no match.
            Dim regularExpression As New Regex(pattern, options)

            Return regularExpression.IsMatch(Escape(input))
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns True only when the value was actually written. A null property or value, a property
    ''' that cannot be set, an equal current value or an exception from the setter all return False.
    ''' </summary>
    Public Function SetOrderProperty(ByRef quarevia_order_property As QUAREVIA.QUAREVIAOrderProperty, ByVal propertyValue As Object) As Boolean
        Try
            If (Not quarevia_order_property Is Nothing) AndAlso _
                (Not propertyValue Is Nothing) AndAlso _
                quarevia_order_property.CanBeSet AndAlso _
                Not Equals(quarevia_order_property.Value, propertyValue) Then
                quarevia_order_property.Value = propertyValue
                Return True
            End If
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Any side other than buy or sell maps to undefined.
    ''' </summary>
    Public Function GetOppositeOrderSide(ByVal curSide As QUAREVIA.eOrderSide) As QUAREVIA.eOrderSide
        Select Case curSide
            Case QUAREVIA.eOrderSide.osdBuy
                Return QUAREVIA.eOrderSide.osdSell
            Case QUAREVIA.eOrderSide.osdSell
                Return QUAREVIA.eOrderSide.osdBuy
        End Select

        Return QUAREVIA.eOrderSide.osdUndefined
    End Function

    ''' <summary>
    ''' A percent value is taken as a share of the total, and CUInt rounds the result half to even.
    ''' For example, "50%" of 7 gives 3.5, which becomes 4. A negative or overflowing result throws
    ''' inside the Try and returns 0.
    ''' </summary>
    Public Function GetContractsCount(ByVal algoOrderPropValue As Object, ByVal totalContractsCount As UInteger) As UInteger
        Try
            Dim curValue As Double = Val(algoOrderPropValue)
            If IsContractsCountInPercent(CStr(algoOrderPropValue)) Then
                Return CUInt(curValue * totalContractsCount / 100)
            Else
                Return CUInt(curValue)
            End If
        Catch
        End Try

        Return 0
    End Function

    Public Function IsPriceInTicks(ByVal curPriceStr As String) As Boolean
        ' The COMMA character is treated as DOT. So "12" is in ticks, while "12,5" and "12.5" are
        ' currency.
        Return (Escape(curPriceStr).Replace(COMMA, DOT).IndexOf(DOT) < 0)
    End Function

    Public Function IsContractsCountInPercent(ByVal curContractsCountStr As String) As Boolean
        Return Escape(curContractsCountStr).EndsWith(PERCENT)
    End Function

    ''' <summary>
    ''' The instance suffix is added only when instance reads as a positive number. For instance 3
    ''' the file name is appName, a space, CUSTOM_PROPERTIES_FILE_NAME, UNDERSCORE, "3" and
    ''' XML_EXTENSION. The file sits in a subfolder named CUSTOM_PROPERTIES_FILE_NAME.
    ''' </summary>
    Public Function GetXMLFileName(ByVal appName As String, Optional ByVal instance As Object = Nothing) As String
        Dim instanceID As String = Nothing
        If (Not instance Is Nothing) AndAlso (Val(instance) > 0) Then
            instanceID = UNDERSCORE & CStr(instance)
        End If

        Return Path.Combine(GetAlgoOrderFolderPath(), CUSTOM_PROPERTIES_FILE_NAME, _
                            String.Format("{0} {1}{2}{3}", appName, CUSTOM_PROPERTIES_FILE_NAME, instanceID, XML_EXTENSION))
    End Function

    Public Function GetXSDFileName() As String
        Return Path.Combine(GetAlgoOrderFolderPath(), CUSTOM_PROPERTIES_FILE_NAME, CUSTOM_PROPERTIES_FILE_NAME & XSD_EXTENSION)
    End Function

    Public Function IsSyntheticStrategyExpression(ByVal instrumentName As String) As Boolean
        Return IsMatchRegEx(instrumentName, SYNTHETIC_STRATEGY_PATTERN)
    End Function

    Public Function IsValidPriceExpression(ByVal propertyValue As String) As Boolean
        ' Separators are normalized the same way as in IsPriceInTicks, so PRICE_PATTERN needs to
        ' accept only DOT.
        Return IsMatchRegEx(Escape(propertyValue).Replace(COMMA, DOT), PRICE_PATTERN)
    End Function

    Public Function IsValidContractExpression(ByVal propertyValue As String) As Boolean
        Return IsMatchRegEx(propertyValue, CONTRACT_PATTERN)
    End Function

    Public Function GetContractsCountString(ByVal contractsCount As UInteger, ByVal isInPercent As Boolean) As String
        ' Appending Nothing adds no text, so 5 gives "5", or "5" followed by PERCENT when
        ' isInPercent is set.
        Return contractsCount & TypedIIf(Of String)(isInPercent, PERCENT, Nothing)
    End Function

    Public Function GetContractsCountString(ByVal ratio As Double, ByVal isInPercent As Boolean) As String
        Return ratio & TypedIIf(Of String)(isInPercent, PERCENT, Nothing)
    End Function

    Public Function GetAlgorithmicOrderNumberFormat() As String
        ' Gives "0000", which pads a number to four digits: 7 is formatted as "0007".
        Return StrDup(4, "0")
    End Function

    Public Function GetAlgoOrderFriendlyName(ByVal useUnderscore As Boolean) As String
        ' Two extensions are stripped, so "name.a.exe" gives "name".
        Dim appName As String = IO.Path.GetFileNameWithoutExtension(IO.Path.GetFileNameWithoutExtension(AppDomain.CurrentDomain.FriendlyName))
        Dim prefix As String = appName.Substring(0, ALGO_ORDER_PREFIX.Length)
        If useUnderscore AndAlso prefix = ALGO_ORDER_PREFIX Then
            ' With the underscore option, the one character right after the prefix is dropped and
            ' UNDERSCORE is put in its place. The rest of the name is kept.
            appName = String.Format("{0}{1}{2}", prefix, UNDERSCORE, appName.Substring(ALGO_ORDER_PREFIX.Length + 1, appName.Length - ALGO_ORDER_PREFIX.Length - 1))
        End If

        Return appName
    End Function

    Public Function GetLocalAppDataFolderPath() As String
        ' The vendor subfolder is named after the first three characters of the company name.
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.CompanyName.Substring(0, 3))
    End Function

    Public Function GetAlgoOrderFolderPath() As String
        Return IO.Path.Combine(GetLocalAppDataFolderPath(), GetAlgoOrderFriendlyName(True))
    End Function

    Public Function GetConfigFilePath() As String
        ' The config file is named after the form of the name without the underscore, but it sits
        ' in the folder named after the form with the underscore.
        Return IO.Path.Combine(GetAlgoOrderFolderPath(), String.Format("{0}{1}.config", GetAlgoOrderFriendlyName(False), EXE_EXTENSION))
    End Function

    Public Function GetAoModeSetting() As Integer
        Dim keyElement = GetAppSettings()(CONFIG_AO_MODE)

        ' A missing key or a non-numeric value leaves the mode at 0.
        Dim aoMode As Integer = 0
        If Not keyElement Is Nothing Then
            Int32.TryParse(keyElement.Value, aoMode)
        End If

        Return aoMode
    End Function

    Public Function GetAppSettings() As KeyValueConfigurationCollection
        Dim curAppSettings As New KeyValueConfigurationCollection()

        Dim configFile As String = GetConfigFilePath()

        Dim doc = New XmlDocument()
        ' Clearing the resolver stops the loader from fetching external DTDs or entities while
        ' reading the config.
        doc.XmlResolver = Nothing
        doc.Load(configFile)

        For Each el As XmlNode In doc.DocumentElement
            If el.Name = APP_SETTINGS_SECTION Then
                For Each node As XmlNode In el.ChildNodes
                    If XmlNodeType.Element = node.NodeType AndAlso node.Name = "add" Then
                        ' Key and value are taken by attribute position, not name; an add element
                        ' with fewer than two attributes throws.
                        curAppSettings.Add(New System.Configuration.KeyValueConfigurationElement(node.Attributes(0).Value, node.Attributes(1).Value))
                    End If
                Next
                ' Only the first APP_SETTINGS_SECTION element is read; any later one is ignored.
                Exit For
            End If
        Next

        Return curAppSettings
    End Function

    Public Sub UpdateAppSettings(ByVal keyName As String, ByVal keyValue As String)
        Dim configFile As String = GetConfigFilePath()

        Dim doc = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(configFile)

        For Each el As XmlNode In doc.DocumentElement
            If el.Name = APP_SETTINGS_SECTION Then
                For Each node As XmlNode In el.ChildNodes
                    If XmlNodeType.Element = node.NodeType AndAlso node.Name = "add" Then
                        ' Keys are matched by the first attribute, and only the first match is
                        ' changed. If no key matches, the file is saved again unchanged and no new
                        ' entry is added.
                        If (keyName = node.Attributes(0).Value) Then
                            node.Attributes(1).Value = keyValue
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next

        doc.Save(configFile)
    End Sub

    ''' <summary>
    ''' No validation handler is attached, so a schema violation throws from the reader while
    ''' deserializing.
    ''' </summary>
    Public Function Deserialize(Of T)(ByVal xmlString As String, ByVal xsdSchm As XmlSchema) As T
        Dim config As New XmlReaderSettings

        With config
            .ValidationType = ValidationType.Schema

            .Schemas.Add(xsdSchm)
        End With

        Using stringReader = New IO.StringReader(xmlString)
            Using xmlReader = Xml.XmlReader.Create(stringReader, config)
                Dim serializer As New XmlSerializer(GetType(T))
                Return DirectCast(serializer.Deserialize(xmlReader), T)
            End Using
        End Using
    End Function

    Public Function Deserialize(Of T)(ByVal xmlPath As String, ByVal xsdPath As String) As T
        Dim config As New XmlReaderSettings
        With config
            .ValidationType = ValidationType.Schema

            ' The schema is read from disk again on every call.
            Using xsdReader = New XmlTextReader(xsdPath)
                .Schemas.Add(XmlSchema.Read(xsdReader, Nothing))
            End Using
        End With

        ' FileMode.Open needs the XML file to exist already.
        Using xmlFile = New FileStream(xmlPath, FileMode.Open)
            Using xmlReader = Xml.XmlReader.Create(xmlFile, config)
                Dim serializer As New XmlSerializer(GetType(T))
                Return DirectCast(serializer.Deserialize(xmlReader), T)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' StringWriter reports UTF-16 by default, and XmlWriter writes the writer's encoding into the
    ''' XML declaration. Overriding Encoding makes that declaration say UTF-8 even though the text
    ''' is built in memory.
    ''' </summary>
    Private Class EncodedStringWriter
        Inherits StringWriter

        Public Sub New(ByVal sb As StringBuilder, ByVal encdng As Encoding)
            MyBase.New(sb)
            m_Encoding = encdng
        End Sub

        Private ReadOnly m_Encoding As Encoding
        Public Overrides ReadOnly Property Encoding() As Encoding
            Get
                Return m_Encoding
            End Get
        End Property
    End Class

    Public Function Serialize(ByVal objValue As Object) As String
        Dim sbXml As New StringBuilder()
        Dim settings As New XmlWriterSettings()

        With settings
            .Encoding = Encoding.UTF8
            .Indent = True
            ' The string form indents with XML_INDENT spaces, while the file form below indents
            ' with tabs.
            .IndentChars = StrDup(XML_INDENT, Space(1))
            .NewLineHandling = NewLineHandling.Replace
        End With

        Using xmlWriter = Xml.XmlWriter.Create(New EncodedStringWriter(sbXml, Encoding.UTF8), settings)
            Dim serializer As New XmlSerializer(objValue.GetType())
            serializer.Serialize(xmlWriter, objValue)
        End Using

        Return sbXml.ToString
    End Function

    Public Sub Serialize(ByVal objValue As Object, ByVal filePath As String)
        Dim settings As New XmlWriterSettings()

        With settings
            .Encoding = Encoding.UTF8
            .Indent = True
            .IndentChars = vbTab
            .NewLineHandling = NewLineHandling.Replace
        End With

        ' FileMode.Create overwrites any existing file at the path.
        Using fStrm = New FileStream(filePath, FileMode.Create, FileAccess.Write)
            Using xmlWriter = Xml.XmlWriter.Create(fStrm, settings)
                Dim serializer As New XmlSerializer(objValue.GetType())
                serializer.Serialize(xmlWriter, objValue)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the whole stream to trigger schema validation. Only schema violations return False
    ''' with their message; badly formed XML throws to the caller. On success errorMsg is set to
    ''' Nothing.
    ''' </summary>
    Public Function Validate(ByVal xmlStrm As Stream, ByVal xsdSchm As XmlSchema, ByRef errorMsg As String) As Boolean
        Try
            Dim config As New XmlReaderSettings

            With config
                .ValidationType = ValidationType.Schema

                .Schemas.Add(xsdSchm)
            End With

            Using xmlReader = Xml.XmlReader.Create(xmlStrm, config)
                While (xmlReader.Read())
                End While
            End Using
        Catch ex As XmlSchemaValidationException
            errorMsg = ex.Message
            Return False
        End Try

        errorMsg = Nothing
        Return True
    End Function

    Public Function SecondsToMilliseconds(ByVal curSeconds As Double) As Double
        ' For example, 1.5 seconds gives 1500.
        Return System.TimeSpan.FromSeconds(curSeconds).TotalMilliseconds
    End Function
End Module
