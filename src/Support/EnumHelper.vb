' GetDescription returns an enum value's Description attribute, else its name, or empty text on
' any error. Parse compares text with each value's description before falling back to Enum.Parse
' on names.
Imports System.ComponentModel

Namespace Support
Public NotInheritable Class EnumHelper
    Public Shared Function GetDescription(ByVal enumeration As Object) As String
        Dim description As String

        Try
            Dim attributes As DescriptionAttribute() = DirectCast(enumeration.GetType().GetField(enumeration.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

            If attributes IsNot Nothing AndAlso attributes.Length > 0 Then
                description = attributes(0).Description
            Else
                description = enumeration.ToString()
            End If

        Catch ex As Exception
            description = String.Empty
        End Try

        Return description
    End Function

    Public Shared Function Parse(ByVal enumType As Type, ByVal value As String) As Boolean
        Return CBool(Parse(enumType, value, False))
    End Function

    Public Shared Function Parse(ByVal enumType As Type, ByVal value As String, ByVal ignoreCase As Boolean) As Object
        ' Null and empty text are both rejected with ArgumentNullException.
        If String.IsNullOrEmpty(value) Then
            Throw New ArgumentNullException("value")
        End If

        If ignoreCase Then
            ' Both sides are lowered for the description comparison; the lowered text also goes to
            ' Enum.Parse below.
            value = value.ToLower()
        End If

        For Each enumValue As [Enum] In [Enum].GetValues(enumType)
            Dim description As String = EnumHelper.GetDescription(enumValue)

            If ignoreCase Then
                description = description.ToLower()
            End If

            If description = value Then
                ' The first value whose description matches wins, in the order Enum.GetValues
                ' returns them.
                Return enumValue
            End If
        Next

        ' Reached only when no description matches; Enum.Parse throws for unknown names.
        Return [Enum].Parse(enumType, value, ignoreCase)
    End Function
End Class

End Namespace
