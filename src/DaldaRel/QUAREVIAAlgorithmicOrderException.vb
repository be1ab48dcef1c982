''' <summary>
''' The one exception type through which the framework reports algorithmic order failures; the
''' cause, if any, is kept as the inner exception.
''' </summary>
Public Class QUAREVIAAlgorithmicOrderException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' The message is built with String.Format, e.g. ("Line 1.{0}Line 2.", vbCrLf).
    ''' </summary>
    Public Sub New(ByVal format As String, ByVal ParamArray args As Object())
        MyBase.New(String.Format(format, args))
    End Sub
End Class
