Namespace Data
    Public Class RoutingNumber

        Public Shared Function ValidateRoutingNumber(numToCheck As String) As Boolean
            Dim i As Integer          ' Position counter
            Dim Sum As Integer          ' Check sum
            Dim Digit As Integer          ' One digit: the first, then the check digit
            Dim RoutingInt As Integer   ' Routing number
#Region "Error Handling"
            If String.IsNullOrEmpty(numToCheck) = True Then
                Return False
            End If

            If Len(numToCheck) <> 9 Then
                Return False

            End If

            ' Make sure only numbers are present
            If Not numToCheck Like "#########" Then
                Return False
            End If
            'fail if first digit is a 5 
            Digit = Integer.Parse(CStr(numToCheck.Chars(0)))
            ' A leading 5 is rejected before the checksum runs.
            If Digit = 5 Then
                Return False
            End If
            ' This also rejects all zeros, whose weighted sum of 0 would otherwise match a check
            ' digit of 0.
            If (Not Integer.TryParse(numToCheck, RoutingInt) OrElse RoutingInt = 0) Then

                Return False
            End If
#End Region

            ' Perform ABA number validation
            Sum = 0
            For i = 0 To 7
                ' multiply each digit by its weight (3 7 1 3 7 1 3 7) and sum
                Sum += Byte.Parse(CStr(numToCheck.Chars(i))) * Byte.Parse(CStr(37137137.ToString().Chars(i)))
            Next i
            Dim RoundedUpSum As Integer 'the sum rounded up to a multiple of 10
            If Sum Mod 10 = 0 Then
                RoundedUpSum = Sum
            Else
                ' Rounds up to the next multiple of 10, so a sum of 15 becomes 20.
                RoundedUpSum = Sum + 10 - (Sum Mod 10)
            End If

            ' The check digit is the gap, 20 - 15 = 5. A sum already divisible by 10 needs a check
            ' digit of 0.
            Sum = RoundedUpSum - Sum
            Digit = Integer.Parse(CStr(numToCheck.Chars(numToCheck.Length - 1)))

            If Sum = Digit Then

                Return True
            Else
                Return False
            End If
        End Function


    End Class
End Namespace
