' A TextBox that checks its text against a pattern, supplied either through the constructor or the
' write-only Regex property.
Imports System.Text.RegularExpressions

Public Class RegexTextBox
    Inherits TextBox

    Private _regex As Regex

    Public Sub New()
    End Sub

    Public Sub New(ByVal regex As Regex)
        _regex = regex
    End Sub

    Public WriteOnly Property Regex() As Regex
        Set(ByVal value As Regex)
            _regex = value
        End Set
    End Property

    Public Function Validate() As Boolean
        ' False when no pattern is set; an unanchored pattern passes if it matches anywhere in
        ' Text.
        Return _regex IsNot Nothing AndAlso _regex.Match(Text).Success
    End Function
End Class
