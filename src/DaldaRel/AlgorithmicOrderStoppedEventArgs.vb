''' <summary>
''' This event used to say Engine do uncorrected finishing. Engine can not handle this event.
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
