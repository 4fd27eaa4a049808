' Pairs an integer value with display text, set through the two-argument constructor or afterwards
' through the properties.
Namespace Support

    Public Class AccountType
        Public Property Value As Integer
        Public Property Text As String
        Public Sub New()

        End Sub

        Public Sub New(value As Integer, text As String)
            Me.Value = value
            Me.Text = text
        End Sub
    End Class

End Namespace
