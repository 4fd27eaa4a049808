' Plain data holder for one pay code's balance over a start and end date, with a sort position and
' a check-stub flag; nothing here computes or checks Balance.
Imports PayrollDirectDeposit.Support.Base.Generics

Namespace Data
Public NotInheritable Class BalanceDetails

#Region "Fields"

    Public Property PayCode() As String
    Public Property BeginningBalance() As Decimal
    Public Property Earned() As Decimal
    Public Property Used() As Decimal
    Public Property Balance() As Decimal
    Public Property StartDate() As Date
    Public Property EndDate() As Date
    Public Property SortOrder() As Integer
    Public Property CheckStub() As Boolean

#End Region

#Region "Constructor"


#End Region

End Class
End Namespace
