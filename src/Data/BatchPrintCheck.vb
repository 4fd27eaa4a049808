' Holds one payee's payment and bank details and turns them into fixed-width ACH entry lines,
' either as a payment entry or as a zero-amount prenote. Bank details arrive through
' UpdateExtraDataFields. It decrypts the routing number keyed by the person ID, then ParseData2
' splits the delimited Data2 text. CodeData2 writes those same six fields back.
' IsDirectDepositAuthorized and ToolTipMessage both use the post-date check.
Imports Zalnevel.Extras

Namespace Data
Public NotInheritable Class BatchPrintCheck
  Public Property PayableTo As String = String.Empty
  Public Property CheckSummaryID As Integer = -1
  Public Property PostDate As Date = #1/1/1900#
  Public Property Amount As Decimal
  Public Property PrintCheck As Boolean
  Public Property PersonID As Integer
  Public Property SchoolID As Integer
  ''' <summary>
  ''' Only 0 picks the checking entry code; any other value, not just 1, gets the savings code.
  ''' </summary>
  Public Property AccountType As Integer ' 0 = Checking - 1 = savings
  Public Property RoutingNumber As String = "" ' bank routing number
  ''' <summary>
  ''' Holds the unmasked account number that the entry lines print, while AccountNumber holds the
  ''' MaskField result of the same text.
  ''' </summary>
  Public Property AccountNumberHidden As String = ""
  Public Property AccountNumber As String = ""
  Public Property BankName As String = "" ' sponsor's name
  Public Property NameOnBankAccount As String = ""
  Public Property AccountHolderPhone As String = ""
  Public Property IndividualIdentification As String = ""
  Public ReadOnly Property ToolTipMessage As String
    Get
      Return ToolTipValidationMessage()
    End Get
  End Property
  Public Property EmployerRoutingNumber As String
  Public Property TraceNumber As Integer
  Public Property Highlight As Boolean

  Public ReadOnly Property IsDirectDepositAuthorized() As Boolean
    Get
      ' Reading this property also stores the result in Highlight. The routing number must be
      ' exactly 9 characters after trimming.
      Highlight = PersonID > 0 AndAlso AccountNumber.Trim.Length > 0 AndAlso Me.RoutingNumber.Trim.Length = 9 AndAlso BankName.Trim.Length > 0 AndAlso NameOnBankAccount.Trim.Length > 0 AndAlso IsPostDateWithinOneYear()
      Return Highlight
    End Get
  End Property

#Region "Method"

  Public Overrides Function ToString() As String
    Return Me.ToString(False)
  End Function

  Public Overloads Function ToString(isTest As Boolean) As String
    Try
      Dim tempName As String = Me.NameOnBankAccount.Trim
      If tempName.Length > 22 Then
        tempName = tempName.Substring(0, 22)
      End If
      ' The truncation writes back into the property, so calling ToString permanently shortens
      ' IndividualIdentification to 15 characters.
      If Me.IndividualIdentification.Length > 15 Then
        Me.IndividualIdentification = Me.IndividualIdentification.Substring(0, 15)
      End If


      Dim tempNumber As String = Me.AccountNumberHidden.Trim.ToUpper
      ' Test output stars all but the last four characters, so 123456789 becomes *****6789; four
      ' or fewer characters are fully starred.
      If isTest Then
        If tempNumber.Length > 4 Then
          tempNumber = New String("*", tempNumber.Length - 4) & tempNumber.Substring(tempNumber.Length - 4)
        Else
          tempNumber = New String("*", tempNumber.Length)
        End If
      End If

      ' Amount is scaled to cents and zero-padded to 10 digits, so 123.45 gives 0000012345.
      ' Alignment pads short values but never cuts long ones, so an oversized routing or account
      ' number shifts every later column.
      Return String.Format("6{0}{1,9}{2,-17}{3:0000000000}{4,-15}{5,-22}{6,2}0{7}{8:0000000}",
                         IIf(Me.AccountType = 0, "22", "32"),
                         Me.RoutingNumber,
                         tempNumber,
                         Me.Amount * 100, Me.IndividualIdentification.Trim.ToUpper, tempName.ToUpper, " ", Me.EmployerRoutingNumber, Me.TraceNumber)
    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' Uses the ToString layout with the prenote code pair and a zero amount, and never masks the
  ''' account number.
  ''' </summary>
  Public Function PrenoteString() As String
    Try
      Dim tempName As String = Me.NameOnBankAccount.Trim
      If tempName.Length > 22 Then
        tempName = tempName.Substring(0, 22)
      End If
      If Me.IndividualIdentification.Length > 15 Then
        Me.IndividualIdentification = Me.IndividualIdentification.Substring(0, 15)
      End If


      Dim tempNumber As String = Me.AccountNumberHidden.Trim.ToUpper

      Return String.Format("6{0}{1,9}{2,-17}{3:0000000000}{4,-15}{5,-22}{6,2}0{7}{8:0000000}",
                         IIf(Me.AccountType = 0, "23", "33"),
                         Me.RoutingNumber,
                         tempNumber,
                         0, Me.IndividualIdentification.Trim.ToUpper, tempName.ToUpper, " ", Me.EmployerRoutingNumber, Me.TraceNumber)
    Catch ex As Exception
      Throw
    End Try
  End Function

  Private Function IsPostDateWithinOneYear() As Boolean
    Try
      ' A future post date gives a negative day count and passes, while the 1/1/1900 default
      ' fails.
      If DateDiff(DateInterval.Day, Me.PostDate.Date, Now.Date) > 365 Then
        Return False
      End If
      Return True
    Catch ex As Exception
      Throw
    End Try
  End Function

  Private Function ToolTipValidationMessage() As String
    Try
      Dim validationMessage As String = ""
      ' The second test fails only when routing, bank name and holder name are all missing
      ' together, so it is looser than IsDirectDepositAuthorized.
      If Me.AccountNumber.Trim.Length = 0 OrElse (Me.RoutingNumber.Trim.Length <> 9 AndAlso Me.BankName.Trim.Length = 0 AndAlso Me.NameOnBankAccount.Trim.Length = 0) Then
        validationMessage &= "Employee Direct Deposit Configuration is not completed. " & Environment.NewLine
      End If

      If Not IsPostDateWithinOneYear() Then
        validationMessage &= "The Post Date of is more then 365 day old." & Environment.NewLine
      End If

      ' Trim drops the final newline. An empty result means no problems, and any exception also
      ' yields an empty result.
      Return validationMessage.Trim
    Catch ex As Exception
      Return ""
    End Try
  End Function

  Public Sub ParseData2(exData As ExtraData)
    Dim values As String() = Split(exData.Data2, Support.Constants.char30)
    ' Exactly six char30-separated fields are required. Any other count clears every bank field
    ' rather than keeping the old values.
    If values.Length = 6 Then
      Me.AccountNumberHidden = values(0).Trim
      Me.AccountNumber = SharedObjects.MaskField(values(0).Trim)
      Me.NameOnBankAccount = values(1).Trim
      Me.BankName = values(2).Trim
      Me.AccountHolderPhone = values(3).Trim
      Me.IndividualIdentification = values(4).Trim
      Me.AccountType = values(5)
    Else
      Me.AccountNumberHidden = ""
      Me.AccountNumber = ""
      Me.NameOnBankAccount = ""
      Me.BankName = ""
      Me.AccountHolderPhone = ""
      Me.IndividualIdentification = ""
      Me.AccountType = 0
    End If
  End Sub

  ''' <summary>
  ''' Field order must match what ParseData2 reads.
  ''' </summary>
  Public Function CodeData2() As String
    Return String.Format("{0}{1}{2}{1}{3}{1}{4}{1}{5}{1}{6}",
                         Me.AccountNumberHidden.Trim, Support.Constants.char30, Me.NameOnBankAccount.Trim,
                         Me.BankName.Trim, Me.AccountHolderPhone.Trim, Me.IndividualIdentification.Trim, Me.AccountType.ToString)
  End Function

  Public Sub UpdateExtraDataFields(ByRef exData As ExtraData)
    Me.PersonID = exData.KeyValue
    Me.SchoolID = exData.SchoolId
    Try
      ' PersonID must be set before this line because it is the decryption key. On failure the
      ' caller's Data1 is blanked too.
      Me.RoutingNumber = ExtraData.Decrypt(exData.Data1, Me.PersonID)
    Catch ex As Exception
      Me.RoutingNumber = ""
      exData.Data1 = ""
    End Try

    ParseData2(exData)
  End Sub
#End Region

End Class
End Namespace
