' Represents one school's OptionsSchool row. It is loaded as a full object by OptionsSchoolId or
' as a bare value by description and school, and written only through a shared procedure call.
' InternalRead copies a single row through the setters, trimming Value and raising notifications
' for changed fields. The shared methods talk to the database directly and bypass the setters.
' Each call opens and disposes its own SqlDataAccessLayer, so calls share no connection or
' transaction.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base

Namespace Data
    ''' <summary>
    ''' Read-only option value for one school. Reads go through InternalRead or the shared lookups,
    ''' and the one write goes through Load_BackDoorInsertUpdate. The other overrides, apart
    ''' from Equals, throw NotSupportedException.
    ''' </summary>
    Public NotInheritable Class OptionsSchool
        Inherits EditableDataType

#Region " Fields "

        Private _optionsSchoolId As Integer
        Private _optionsDefaultId As Integer
        Private _schoolId As Integer
        Private _value As String
        Private _sys As Boolean

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' When isDefault is True, this constructor runs SetNewFlag(False) at creation instead of
        ''' waiting for an id change to do it.
        ''' </summary>
        Friend Sub New(isDefault As Boolean)
            If isDefault Then SetNewFlag(False)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' PrimaryKey and OptionsSchoolId are one value, so key assignments made through the base
        ''' class get the same change check and SetNewFlag call.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return OptionsSchoolId
            End Get
            Set(ByVal value As Integer)
                OptionsSchoolId = value
            End Set
        End Property

        Public Property OptionsSchoolId() As Integer
            Get
                Return _optionsSchoolId
            End Get
            Set(value As Integer)
                ' Only a real change of id calls SetNewFlag(False). Setting 0 on a new instance,
                ' where the id is already 0, skips the call.
                If Not value.Equals(_optionsSchoolId) Then _optionsSchoolId = value : NotifyPropertyChanged("OptionsSchoolId") : SetNewFlag(False)
            End Set
        End Property

        Public Property OptionsDefaultId() As Integer
            Get
                Return _optionsDefaultId
            End Get
            Set(value As Integer)
                If Not value.Equals(_optionsDefaultId) Then _optionsDefaultId = value : NotifyPropertyChanged("OptionsDefaultId")
            End Set
        End Property

        Public Property SchoolId() As Integer
            Get
                Return _schoolId
            End Get
            Set(value As Integer)
                If Not value.Equals(_schoolId) Then _schoolId = value : NotifyPropertyChanged("SchoolId")
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(Val As String)
                ' Nothing throws ArgumentNullException. The trimmed text is what gets compared and
                ' stored, so assigning " yes" over a stored "yes" does nothing.
                If Val Is Nothing Then Throw New ArgumentNullException()
                Val = Val.Trim()
                If Not Val.Equals(_value) Then _value = Val : NotifyPropertyChanged("Value")
            End Set
        End Property

        Public Property Sys() As Boolean
            Get
                Return _sys
            End Get
            Set(value As Boolean)
                If Not value.Equals(_sys) Then _sys = value : NotifyPropertyChanged("Sys")
            End Set
        End Property

#End Region

#Region " Methods "

        ' Load a schooloption by description and schoolid 
        ' this sproc only returns a value field because that is all we
        ' want to retrieve.  If we don't return a description, schoolId, or
        ' id field, we also have to drop them here so as not to confuse the DAL.     
        Public Shared Function Load_Value_ByDescriptionSchoolID(ByVal description As String, ByVal schoolID As Integer) As String
            ' Returns an empty string when the description and school id match no row or more than
            ' one. A found value is returned untrimmed.
            Dim result As String = String.Empty

            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsSchool_Value_ByDescriptionSchool"
                dal.AddParameter("@Description", description)
                dal.AddParameter("@SchoolID", schoolID)

                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        result = CStr(dt.Rows(0)("Value"))
                    End If
                End Using
            End Using
            Return result
        End Function

        ''' <summary>
        ''' The value is sent as given, with no trim and no transaction, so this single procedure
        ''' call is the whole write.
        ''' </summary>
        Public Shared Sub Load_BackDoorInsertUpdate(ByVal defaultOptionID As Integer, ByVal schoolID As Integer, ByVal value As String)
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsSchool_BackDoorInsertUpdate"
                dal.AddParameter("@DefaultOptionID", defaultOptionID)
                dal.AddParameter("@SchoolID", schoolID)
                dal.AddParameter("@Value", value)
                ' A result of 0 from ExecuteNonQuery is reported as DBConcurrencyException. Any
                ' other count, including more than 1, is accepted silently.
                If dal.ExecuteNonQuery = 0 Then Throw New DBConcurrencyException
            End Using
        End Sub

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsSchool_Read"
                ' OptionsSchoolId must already hold the key to read. It is not reassigned, and a
                ' result other than exactly one row leaves every field unchanged.
                dal.AddParameter("@OptionsSchoolID", OptionsSchoolId)
                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        OptionsDefaultId = CInt(dt.Rows(0)("OptionsDefaultID"))
                        SchoolId = CInt(dt.Rows(0)("SchoolID"))
                        Value = CStr(dt.Rows(0)("Value"))
                        Sys = CBool(dt.Rows(0)("Sys"))
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Regular saves and deletes fail with NotSupportedException, so Load_BackDoorInsertUpdate
        ''' is the only write.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            Throw New NotSupportedException
        End Sub

        Public Overrides Function [Equals](ByVal obj As Object) As Boolean
            ' The key and every field take part. Nothing or another type is not equal.
            Dim inst As OptionsSchool = TryCast(obj, OptionsSchool)
            ' Value compares with VB's =, so Nothing and an empty string count as equal. The ids
            ' and Sys compare with Equals.
            Return inst IsNot Nothing AndAlso OptionsSchoolId.Equals(inst.OptionsSchoolId) AndAlso
            OptionsDefaultId.Equals(inst.OptionsDefaultId) AndAlso SchoolId.Equals(inst.SchoolId) AndAlso
            Value = inst.Value AndAlso Sys.Equals(inst.Sys)
        End Function

#End Region

    End Class
End Namespace
