' Holds the record linking an employee to a school: its own key, school, person, primary school,
' primary work area and hidden flag. InternalRead loads these from a stored procedure keyed on
' EmployeeSchoolId, assigning through the property setters so each changed value raises
' NotifyPropertyChanged. Insert, update and delete throw NotSupportedException. Employee.Load
' fills an instance directly and sets only the key, person and school ids.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.Support.Base
Imports PayrollDirectDeposit.DataAccessLayer


Namespace Data

''' <summary>
''' Represents the school related information of an employee
''' </summary>
Public NotInheritable Class EmployeeSchool
  Inherits EditableDataType

#Region "Members"

#Region "Fields"

#End Region
#End Region

#Region "Constructor"

#End Region

#Region "Methods"

#Region "Public Shared Methods"

#End Region

#Region "Public Instance Method"

  Protected Overrides Sub RestoreOriginalValues(obj As Object)
  End Sub

  ''' <summary>
  ''' Inserts a new school related information into the database
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)

    ' Writes are refused; an instance changes only in memory.
    Throw New NotSupportedException

  End Sub

  ''' <summary>
  ''' Update an existing  school related information
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)

    Throw New NotSupportedException

  End Sub

  ''' <summary>
  ''' Reads a school related information from the database.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalRead()

    Using access As New SqlDataAccessLayer
      access.CreateConnection(DatabaseHelper.GetConnectionString)
      access.Query = "PR_EmployeeSchool_Read"
      ' EmployeeSchoolId must be set first, because it is the procedure's only parameter.
      access.AddParameter("@EmployeeSchoolID", EmployeeSchoolId)

      Using dt As DataTable = access.ExecuteDataTable()
        ' Any row count other than exactly one leaves all values unchanged.
        If dt IsNot Nothing AndAlso dt.Rows.Count() = 1 Then
          ' Columns are read by name, so their order does not matter. Each must be non-NULL and of
          ' the exact cast type, or DirectCast throws.
          SchoolId = DirectCast(dt.Rows(0)("SchoolID"), Integer)
          PersonId = DirectCast(dt.Rows(0)("PersonID"), Integer)
          PrimarySchoolID = DirectCast(dt.Rows(0)("PrimarySchoolID"), Integer)
          IsHidden = DirectCast(dt.Rows(0)("IsHidden"), Boolean)
          PrimaryWorkAreaID = DirectCast(dt.Rows(0)("PrimaryWorkAreaID"), Integer)
        End If
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' Delete a school related information
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)

    Throw New NotSupportedException

  End Sub

  Public Overrides Function Equals(obj As Object) As Boolean

    If obj Is Nothing Then Return False

    Dim toCompare As EmployeeSchool = TryCast(obj, EmployeeSchool)

    ' An object of another type is not equal. Equality needs all six values to match.
    If toCompare Is Nothing Then Return False

    ' Every field must match. A PrimaryWorkAreaID still at its starting -1 makes an instance
    ' differ from one read with any other value.
    Return EmployeeSchoolId = toCompare.EmployeeSchoolId AndAlso
      SchoolId = toCompare.SchoolId AndAlso
      PersonId = toCompare.PersonId AndAlso
      PrimarySchoolID = toCompare.PrimarySchoolID AndAlso
      IsHidden = toCompare.IsHidden AndAlso
      PrimaryWorkAreaID = toCompare.PrimaryWorkAreaID

  End Function

#End Region

#End Region

#Region "Properties"

#Region "Private Properties"


#End Region

#Region "Public Properties"

  ''' <summary>
  ''' EmployeeSchoolId  - primary key
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private _employeeSchoolId As Integer
  ''' <summary>
  ''' Maps the base class's key onto EmployeeSchoolId, so setting PrimaryKey also runs that setter's
  ''' notification and SetNewFlag(False).
  ''' </summary>
  Public Overrides Property PrimaryKey() As Integer
    Get
      Return EmployeeSchoolId()
    End Get
    Set(value As Integer)
      EmployeeSchoolId() = value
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
        ' Any change of key calls SetNewFlag(False), including the one made by Employee.Load.
        ' Setting the current value again does not.
        SetNewFlag(False)
      End If
    End Set
  End Property

  Private _primarySchoolID As Integer
  Public Property PrimarySchoolID() As Integer
    Get
      Return _primarySchoolID
    End Get
    Set(value As Integer)
      If Not value.Equals(_primarySchoolID) Then
        _primarySchoolID = value
        NotifyPropertyChanged("PrimarySchoolID")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Starts at -1 rather than 0 and stays at -1 until InternalRead assigns it. Employee.Load never
  ''' sets it; Employee keeps its own work area id instead.
  ''' </summary>
  Private _primaryWorkAreaID As Integer = -1
  Public Property PrimaryWorkAreaID() As Integer
    Get
      Return _primaryWorkAreaID
    End Get
    Set(value As Integer)
      If Not value.Equals(_primaryWorkAreaID) Then
        _primaryWorkAreaID = value
        NotifyPropertyChanged("PrimaryWorkAreaID")
      End If
    End Set
  End Property

  Public Property SchoolId() As Integer
    Get
      Return _schoolId
    End Get
    Set(value As Integer)
      If Not value.Equals(_schoolId) Then
        _schoolId = value
        NotifyPropertyChanged("SchoolId")
      End If
    End Set
  End Property
  Private _schoolId As Integer

  Public Property PersonId() As Integer
    Get
      Return _personId
    End Get
    Set(value As Integer)
      If Not value.Equals(_personId) Then
        _personId = value
        NotifyPropertyChanged("PersonId")
      End If
    End Set
  End Property
  Private _personId As Integer

  ''' <summary>
  ''' This flag is separate from Employee's own hidden field. Employee.Load fills only Employee's
  ''' field, so this one stays False there.
  ''' </summary>
  Public Property IsHidden() As Boolean
    Get
      Return _isHidden
    End Get
    Set(value As Boolean)
      If Not value.Equals(_isHidden) Then
        _isHidden = value
        NotifyPropertyChanged("IsHidden")
      End If
    End Set
  End Property
  Private _isHidden As Boolean

#End Region

#End Region
End Class
End Namespace
