''' <summary>
''' Raised by an algorithmic order that stops, so that the working orders remove it by its ID.
''' </summary>
''' <remarks></remarks>
Public Class AlgorithmicOrderStoppedEventArgs
    Inherits EventArgs
    ''' <summary>
    ''' Carries the stopped order's ID as it was when StopExecution ran.
    ''' </summary>
    Private _OrderID As String
    Public Property OrderID As String
        Get
            Return Me._OrderID
        End Get
        Set(value As String)
            Me._OrderID = value
        End Set
    End Property
End Class
