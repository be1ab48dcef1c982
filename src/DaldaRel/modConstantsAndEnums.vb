''' <summary>
''' Gathers the constants, formats, patterns and enumerations shared across the assembly, such as
''' configuration keys, registry path pieces, logger formatting and defaults, and validation
''' regexes. Most members are Friend, so only this assembly sees them, while the Public ones are
''' visible to other assemblies as well. The module holds no state, and its members need no
''' particular call order.
''' </summary>
Public Module modConstantsAndEnums

#Region "Main Constant Values"
    Public Const ALGO_ORDER_PREFIX As String = "AlgoOrder"
    Public Const ALGO_ORDER_UENAME_PREFIX As String = "CO"
    Public Const AO_ABBREVIATION_MAX_LENGTH As Byte = 4
    Public Const AO_LIST_DELIMITER As Char = ";"c
    Public Const UNDERSCORE As Char = "_"c
#End Region

#Region "Configuration File Constants"
    ''' <summary>
    ''' Unlike the other configuration keys, this one is Public, so callers outside the assembly can
    ''' use it.
    ''' </summary>
    Public Const CONFIG_AO_MODE As String = "AOMode"
    Friend Const CONFIG_AO_LONGNAME As String = "AOLongName"
    Friend Const CONFIG_AO_SHORTNAME As String = "AOShortName"
    Friend Const CONFIG_BALLOON_TIP_LEVEL As String = "BalloonTipLevel"
    Friend Const CONFIG_LOG_LEVEL As String = "LogLevel"
    Friend Const CONFIG_LOG_FILE_SIZE As String = "LogFileSize"
    Friend Const CONFIG_LOG_FILES_COUNT As String = "LogFilesCount"
    Friend Const CONFIG_SHOW_CLOSE_CONFIRM_DLG As String = "ShowCloseConfirmationDialog"
#End Region

#Region "Help File"
    Friend Const AO_HELP_URL As String = "http://help.example/docs/AlgoOrders8.5/webframe.htm"
#End Region

#Region "Other Constants"
    Public Const DEF_PROFILE_NAME As String = "default"
    Public Const MAX_PRICE_TICKS As Integer = 9999
    Public Const MAX_PRICE_CURRENCY As Integer = 999999999
    Public Const MAX_SIZE_CONTRACTS As Integer = 99999
    Public Const MAX_SIZE_PERCENT As Integer = 100
    ''' <summary>
    ''' These are custom .NET number formats, so "0" shows 2.46 as "2" while "0.0" shows it as
    ''' "2.5".
    ''' </summary>
    Public Const NUMBER_FORMAT_INTEGER As String = "0"
    Public Const NUMBER_FORMAT_DOUBLE As String = "0.0"
    Friend Const AO_UENAME_SEPARATOR As Char = "-"c
    Friend Const APP_SETTINGS_SECTION As String = "appSettings"
    ''' <summary>
    ''' With Guid.ToString, the "B" format gives the 32 hex digits, hyphenated and wrapped in
    ''' braces.
    ''' </summary>
    Friend Const AO_GUID_FORMAT As String = "B"
    ''' <summary>
    ''' Matches AGGR or SPREAD followed by parentheses around at least five characters, so
    ''' "SPREAD(ABCDE)" matches and "AGGR(AB)" does not.
    ''' </summary>
    Friend Const SYNTHETIC_STRATEGY_PATTERN As String = "^(AGGR|SPREAD)\(.{5,}\)$"
    ''' <summary>
    ''' Takes an optional minus, then digits, then an optional fraction of at least one digit, so
    ''' "-12.5" matches but ".5" and "12." do not.
    ''' </summary>
    Friend Const PRICE_PATTERN As String = "^-?\d+(\.\d+)?$"
    ''' <summary>
    ''' Allows no sign but permits a trailing percent sign, so "25%" and "3.5" match while "-1" does
    ''' not.
    ''' </summary>
    Friend Const CONTRACT_PATTERN As String = "^\d+(\.\d+)?%?$"
    Friend Const ALGO_ORDER As String = " Algorithmic Order "
    Friend Const CUSTOM_PROPERTIES_FILE_NAME As String = "CustomProperties"
    Friend Const XML_EXTENSION As String = ".xml"
    Friend Const XSD_EXTENSION As String = ".xsd"
    Friend Const EXE_EXTENSION As String = ".exe"
    Friend Const LOGS_FOLDER_NAME As String = "Logs"
    Friend Const XML_INDENT As Byte = 3
    Friend Const ALGO_ORDER_EXCEPTION_PREFIX As String = "Algorithmic order error: "
#End Region

#Region "Registry Possible KeyNames"
    Friend Const REGISTRY_PATH_HKLM_SOFTWARE As String = "HKEY_LOCAL_MACHINE\SOFTWARE\"
    ''' <summary>
    ''' On 64-bit Windows the 32-bit view of HKLM\SOFTWARE lives under this node, so a path may need
    ''' this part inserted.
    ''' </summary>
    Friend Const REGISTRY_PATH_PART_64X As String = "WOW6432Node\"
    Friend Const REGISTRY_PATH_PART_QUAREVIA As String = "QUAREVIA\"
    Friend Const REGISTRY_PATH_PART_SETUP As String = "Setup\"
    Friend Const REGISTRY_KEY_NAME_LAST_PRODUCT_REGISTERED As String = "LastProductRegistered"
    Friend Const REGISTRY_PATH_PART_GUIDS As String = "GUIDs\"
    Friend Const REGISTRY_PATH_PART_PATHS As String = "Paths\"
#End Region

#Region "Logger Constants"
    Friend Const DOT As Char = "."c
    Friend Const COMMA As Char = ","c
    Friend Const PERCENT As Char = "%"c
    Friend Const OPEN_BRACKET As Char = "["c
    Friend Const CLOSE_BRACKET As Char = "]"c
    Friend Const ASTERIX_CHAR As Char = "*"c
    Friend Const MULTIPLIER_UNIT As UInteger = 1024
    ''' <summary>
    ''' Has three placeholders, with the last set apart from the first two by a tab, a dash and a
    ''' tab.
    ''' </summary>
    Friend Const LOG_FORMAT As String = "{0} {1}" & vbTab & "-" & vbTab & "{2}"
    Friend Const LOG_FILE_PREFIX As String = "QUAREVIAAlgoOrder"
    Friend Const LOG_FILE_SIZE_DEFAULT As Integer = 1024
    Friend Const LOG_FILES_COUNT_DEFAULT As Integer = 50
    ''' <summary>
    ''' Puts the second argument in square brackets between the first and third, so "a", "2", ".log"
    ''' gives "a[2].log".
    ''' </summary>
    Friend Const LOG_OLD_FILE_NAME_FORMAT As String = "{0}[{1}]{2}"
    Friend Const LOG_FILE_DATE_FORMAT As String = "_yyyy_MM_dd_HHmmss"
    Friend Const LOG_FILE_EXTENSION As String = ".log"
    Friend Const LOG_TIMESTAMP_FORMAT As String = "yyyy/MM/dd HH:mm:ss"
    Friend Const UNDEFINED As String = "Undefined"
    Friend Const ERROR_STRING As String = "Error"
#End Region

#Region "Not Available String"
    Friend Const N_A As String = "N/A"
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Members start at 0 in declared order, so reordering any of these Byte enums changes their
    ''' numeric values.
    ''' </summary>
    Public Enum eAlgorithmicOrderStatus As Byte
        aosWorking
        aosCancelled
        aosFinished
    End Enum

    Public Enum eAlgorithmicOrderPriceType As Byte
        aoptTicks
        aoptCurrency
    End Enum

    Public Enum eAlgorithmicOrderContractsCountType As Byte
        aocctContracts
        aocctPercent
    End Enum

    Public Enum eAlgorithmicOrderChangeType As Byte
        aoctTryToAdd
        aoctAdded
        aoctUpdated
        aoctRemoved
    End Enum

    Public Enum eLogLevel As Byte
        llError
        llWarning
        llInfo
    End Enum

    ''' <summary>
    ''' These are bit flags, and malAll is 3 with both bits set, so test a level with And rather
    ''' than equality.
    ''' </summary>
    <Flags> _
    Public Enum eMessageAccessibilityLevel As Byte
        malNone = &H0
        malLogger = &H1
        malSystemTray = &H2
        malAll = malLogger Or malSystemTray
    End Enum

    ''' <summary>
    ''' Each flag owns its own bit, which keeps every combination unique; for example, instrument
    ''' plus order is 5.
    ''' </summary>
    <Flags>
    Friend Enum eAlgorithmicOrderUsesFlags As Byte
        aoufNone = &H0
        aoufInstrument = &H1
        aoufStrategyDefinition = &H2
        aoufOrder = &H4
    End Enum
#End Region
End Module
