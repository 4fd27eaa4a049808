' Plain data holder for one employee's current status, when it took effect and a length-of-time
' text, with no logic of its own.
Imports Group = PayrollDirectDeposit.Data.Collections.EmployeeJobHistoryGroupCollection.Group

Namespace Data
Public Class EmployeeJobHistoryItem
    Public Property EmployeeSchoolID() As Integer
    Public Property Name() As String
    Public Property CurrentStatus() As String
    Public Property CurrentStatusDate() As DateTime

    Public Property LengthOfTime() As String

End Class
End Namespace
