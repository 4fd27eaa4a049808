' Holds one benefit-earned record (employee school id, date, hours, pay code and comment) that can
' be read from the database but not written. InternalRead fills it through a stored procedure
' keyed on EmployeeBenefitEarnedId, assigning through the property setters so each changed value
' raises NotifyPropertyChanged. Insert, update and delete all throw NotSupportedException. The key
' reaches the EditableDataType base through PrimaryKey, and Equals compares every stored value.
#Region "Imports"
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.Support.Base
Imports PayrollDirectDeposit.DataAccessLayer
#End Region

#Region "EmployeeBenefitEarned"

Namespace Data

  ''' <summary>
  ''' Represent a period of time related to a specific employee
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
Public NotInheritable Class EmployeeBenefitEarned
  Inherits EditableDataType

  ''' <summary>
  ''' EmployeeBenefitEarnedId  (Primary Key)
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Property PrimaryKey() As Integer
    Get
      ' PrimaryKey goes through the property rather than the field, so setting it also raises the
      ' change notice and calls SetNewFlag(False).
      Return EmployeeBenefitEarnedId()
    End Get
    Set(value As Integer)
      EmployeeBenefitEarnedId() = value
    End Set
  End Property

#Region "Public Shared Methods"

#End Region

#Region "Private Members"
#Region "Fields"

  Private _employeeBenefitEarnedId As Integer
  Private _employeeSchoolId As Integer
  Private _earnedDate As Date
  Private _hoursEarned As Decimal
  Private _payCodeId As Integer
  Private _comment As String

#End Region
#End Region

#Region "Constructors"


#End Region

#Region "Methods"

  Protected Overrides Sub RestoreOriginalValues(obj As Object)
  End Sub

  ''' <summary>
  ''' Inserts a new employee benefitEarned into the database
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
    ' Writes are refused, so values come only from InternalRead or from properties set in memory.
    Throw New NotSupportedException
  End Sub

  ''' <summary>
  ''' Update an existing employee benefitEarned
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
    Throw New NotSupportedException
  End Sub

  ''' <summary>
  ''' Reads a employee benefitEarned from the database.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalRead()

    Using access As New SqlDataAccessLayer
      access.CreateConnection(DatabaseHelper.GetConnectionString)
      access.Query = "PR_EmployeeBenefitEarned_Read"
      ' The key must be set before reading, because it is the procedure's only parameter.
      access.AddParameter("@EmployeeBenefitEarnedID", EmployeeBenefitEarnedId)

      Using dt As DataTable = access.ExecuteDataTable
        ' Zero rows, or more than one, leave every value as it was and raise no error.
        If dt IsNot Nothing AndAlso dt.Rows.Count() = 1 Then
          ' Each column must be non-NULL and of exactly the cast type. DirectCast does no
          ' conversion and throws InvalidCastException for DBNull.
          EmployeeSchoolId = DirectCast(dt.Rows(0)("EmployeeSchoolID"), Integer)
          EarnedDate = DirectCast(dt.Rows(0)("EarnedDate"), Date)
          HoursEarned = DirectCast(dt.Rows(0)("HoursEarned"), Decimal)
          PayCodeId = DirectCast(dt.Rows(0)("PayCodeID"), Integer)
          Comment = DirectCast(dt.Rows(0)("Comment"), String)
        End If
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' Delete an existing employee benefitEarned
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
    Throw New NotSupportedException
  End Sub

  Public Overrides Function Equals(obj As Object) As Boolean

    If obj Is Nothing Then Return False
    Dim toCompare As EmployeeBenefitEarned = TryCast(obj, EmployeeBenefitEarned)

    ' An object of another type is not equal. All six values are compared, not the key alone.
    If toCompare Is Nothing Then Return False

    ' Decimal equality ignores scale, so 8.0 and 8.00 hours match. The VB string = operator treats
    ' Nothing and "" as equal, so an unset Comment matches an empty one.
    Return EmployeeBenefitEarnedId = toCompare.EmployeeBenefitEarnedId AndAlso
          EmployeeSchoolId = toCompare.EmployeeSchoolId AndAlso
          EarnedDate = toCompare.EarnedDate AndAlso
           HoursEarned = toCompare.HoursEarned AndAlso
          PayCodeId = toCompare.PayCodeId AndAlso
          Comment = toCompare.Comment

  End Function

#End Region

#Region "Properties"

  Public Property EmployeeBenefitEarnedId() As Integer
    Get
      Return _employeeBenefitEarnedId
    End Get
    Set(value As Integer)
      ' Each setter skips unchanged values, so assigning the same value again raises no
      ' notification. Only the key setter also calls SetNewFlag(False), and only on a change.
      If Not value.Equals(_employeeBenefitEarnedId) Then
        _employeeBenefitEarnedId = value
        NotifyPropertyChanged("EmployeeBenefitEarnedId")
        SetNewFlag(False)
      End If
    End Set
  End Property

  Public Property EmployeeSchoolId() As Integer
    Get
      Return _employeeSchoolId
    End Get
    Set(value As Integer)
      If Not value.Equals(_employeeSchoolId) Then
        _employeeSchoolId = value
        NotifyPropertyChanged("EmployeeSchoolId")
      End If
    End Set
  End Property

  Public Property EarnedDate() As Date
    Get
      Return _earnedDate
    End Get
    Set(value As Date)
      If Not value.Equals(_earnedDate) Then
        _earnedDate = value
        NotifyPropertyChanged("EarnedDate")
      End If
    End Set
  End Property

  Public Property HoursEarned() As Decimal
    Get
      Return _hoursEarned
    End Get
    Set(value As Decimal)
      If Not value.Equals(_hoursEarned) Then
        _hoursEarned = value
        NotifyPropertyChanged("HoursEarned")
      End If
    End Set
  End Property

  Public Property PayCodeId() As Integer
    Get
      Return _payCodeId
    End Get
    Set(value As Integer)
      If Not value.Equals(_payCodeId) Then
        _payCodeId = value
        NotifyPropertyChanged("PayCodeId")
      End If
    End Set
  End Property

  Public Property Comment() As String
    Get
      Return _comment
    End Get
    Set(value As String)
      ' Nothing is rejected before trimming. The trimmed value is compared and stored, so "  note
      ' " counts as the same as "note".
      If value Is Nothing Then Throw New ArgumentNullException
      value = value.Trim()
      ' _comment starts as Nothing, and String.Equals returns False for Nothing, so the first
      ' assignment, even of "", always stores the value and notifies.
      If Not value.Equals(_comment) Then
        _comment = value
        NotifyPropertyChanged("Comment")
      End If
    End Set
  End Property

#End Region

End Class
End Namespace
#End Region
