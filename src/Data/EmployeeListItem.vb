' Holds one employee list row plus the bank details used for direct deposit. Bank fields start as
' empty strings so the authorization check can Trim them without a null check, and ParseData
' refills most of them from a packed ExtraData string. Authorization is worked out from those
' fields on each read, never stored.
Imports PayrollDirectDeposit.Support

Namespace Data
Public Class EmployeeListItem
    Public Property EmployeeSchoolID() As Integer
    Public Property PersonId() As Integer
    Public Property EmploymentStatus() As String
    Public Property EmploymentStatusDate() As Date
    Public Property FirstName() As String
    Public Property MiddleInitial() As String
    Public Property LastName() As String
    Public Property DOB() As String
    Public Property SchoolID() As Integer

    Public ReadOnly Property EmployeeName() As String
        Get
            ' Trim strips only the ends: an empty middle initial leaves a trailing space that is
            ' removed, giving "Last, First".
            Return (LastName & ", " & FirstName & " " & MiddleInitial).Trim
        End Get
    End Property
    Public Property AccountType() As Integer
    Public Property RoutingNumber() As String = ""
    Public Property AccountNumberHidden() As String = ""
    Public Property AccountNumber() As String = ""
    Public Property BankName() As String = ""
    Public Property NameOnBankAccount() As String = ""
    Public Property AccountHolderPhone() As String = ""
    Public Property IndividualIdentification() As String = ""
    Public ReadOnly Property IsDirectDepositAuthorized() As Boolean
        Get
            ' All five must hold; the routing number must be exactly nine characters after
            ' trimming, so eight or ten fails. Phone, identification and account type are not
            ' checked.
            Return Me.PersonId > 0 AndAlso
                Me.AccountNumber.Trim.Length > 0 AndAlso
                Me.RoutingNumber.Trim.Length = 9 AndAlso
                Me.BankName.Trim.Length > 0 AndAlso
                Me.NameOnBankAccount.Trim.Length > 0
        End Get
    End Property


    Public Sub ParseData(exData As ExtraData)
        ' Data2 is split on the char30 separator and must hold six fields in fixed order: account
        ' number, name on account, bank name, phone, identification, account type.
        Dim values() As String = Split(exData.Data2, Support.Constants.char30)
        ' Any other count, including an empty Data2 (which splits to one element), clears all six
        ' fields so earlier bank data is not kept.
        If values.Length = 6 Then
            Me.AccountNumber = values(0).Trim
            Me.NameOnBankAccount = values(1).Trim
            Me.BankName = values(2).Trim
            Me.AccountHolderPhone = values(3).Trim
            Me.IndividualIdentification = values(4).Trim
            ' CInt throws on a non-numeric sixth field after the first five properties have
            ' already been overwritten.
            Me.AccountType = CInt(values(5))
        Else
            Me.AccountNumber = ""
            Me.NameOnBankAccount = ""
            Me.BankName = ""
            Me.AccountHolderPhone = ""
            Me.IndividualIdentification = ""
            Me.AccountType = 0
        End If
    End Sub
End Class
End Namespace
