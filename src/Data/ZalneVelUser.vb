Imports PayrollDirectDeposit.Support.Base
Imports PayrollDirectDeposit.Support

Namespace Data

    ''' <summary>
    ''' Application user record with its own copy of the name parts. Loading throws when the row is
    ''' missing, whereas Person keeps its defaults.
    ''' </summary>
    Public NotInheritable Class ZalneVelUser
        Inherits EditableDataType

#Region "Constructors"

        ''' <summary>
        ''' Default Constructor
        ''' </summary>
        Public Sub New()
        End Sub

#End Region

#Region "Private Fields"

        ''' <summary>
        ''' The string fields start as Nothing until loaded or set.
        ''' </summary>
        Private _zalneVelUserId As Integer

        ''' <summary>
        ''' Backing fields for the mapped values. RestoreOriginalValues copies each of them
        ''' directly, and Equals compares them through their properties.
        ''' </summary>
        Private _title As String
        Private _personId As Integer
        Private _identifier As String
        Private _username As String
        Private _userGroupTId As Integer

        Private _isActive As Boolean

        ''' <summary>
        ''' The name parts sit apart from the mapped fields. RestoreOriginalValues does not copy
        ''' them and Equals does not compare them. They only feed FirstName, MiddleInit and LastName
        ''' and the three read-only name properties built from them.
        ''' </summary>
        Private _firstName As String
        Private _middleInit As String
        Private _lastName As String

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Delegates to ZalneVelUserId. Setting the key through the base type therefore gets the
        ''' same change check, change event and new-flag clearing.
        ''' </summary>
        Public Overrides Property PrimaryKey As Integer
            Get
                Return ZalneVelUserId
            End Get
            Set(value As Integer)
                ZalneVelUserId = value
            End Set
        End Property

        Public Property ZalneVelUserId() As Integer
            Get
                Return _zalneVelUserId
            End Get
            Set(ByVal value As Integer)
                ' Assigning the current value is a no-op, so no event fires and SetNewFlag is not
                ' called. For example, a fresh object holds 0, so setting the key to 0 leaves its
                ' new flag untouched.
                If value.Equals(_zalneVelUserId) = False Then
                    _zalneVelUserId = value
                    Me.NotifyPropertyChanged("ZalneVelUserId")

                    ' A new key marks the object as existing, as in Person.
                    Me.SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property Title() As String
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                ' Nothing is rejected first because value.Equals would otherwise throw
                ' NullReferenceException. The field itself is Nothing until first assigned, and
                ' String.Equals(Nothing) returns False, so the first non-Nothing value is always
                ' stored and announced.
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_title) = False Then
                    _title = value
                    Me.NotifyPropertyChanged("Title")
                End If
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                ' Unlike the other setters, this raises a change event even when the value is
                ' unchanged.
                _personId = value
                Me.NotifyPropertyChanged("PersonId")
            End Set
        End Property

        Public Property Identifier() As String
            Get
                Return _identifier
            End Get
            Set(ByVal value As String)
                ' Same guard as Title: Nothing throws ArgumentNullException, and an unchanged
                ' value raises no event.
                If value Is Nothing Then Throw New ArgumentNullException()
                If value.Equals(_identifier) = False Then
                    _identifier = value
                    Me.NotifyPropertyChanged("Identifier")
                End If
            End Set
        End Property

        Public Property Username() As String
            Get
                Return _username
            End Get
            Set(ByVal value As String)
                ' The change event is raised under the name "UserName", the same spelling as the
                ' column InternalRead reads.
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_username) = False Then
                    _username = value
                    Me.NotifyPropertyChanged("UserName")
                End If
            End Set
        End Property

        Public Property UserGroupTId() As Integer
            Get
                Return _userGroupTId
            End Get
            Set(ByVal value As Integer)
                ' Compared by value, so reloading the same group id raises no event.
                If value.Equals(_userGroupTId) = False Then
                    _userGroupTId = value
                    Me.NotifyPropertyChanged("UserGroupTId")
                End If
            End Set
        End Property

        Public Property IsActive() As Boolean
            Get
                Return _isActive
            End Get
            Set(ByVal value As Boolean)
                ' Only a real flip of the flag raises IsActive.
                If value.Equals(_isActive) = False Then
                    _isActive = value
                    Me.NotifyPropertyChanged("IsActive")
                End If
            End Set
        End Property

#End Region

#Region "Public ReadOnly Properties"

        <Extras.NotMapped>
        Public ReadOnly Property Name() As String
            Get
                ' Empty and Nothing are both treated as no middle initial. With "First", "M" and
                ' "Last" the result is "First M Last"; with no initial it is "First Last".
                If String.IsNullOrEmpty(_middleInit) = True Then
                    ' VB treats Nothing as "" in &, so before a load this returns " ".
                    Return _firstName & " " & _lastName
                Else
                    Return _firstName & " " & _middleInit & " " & _lastName
                End If
            End Get
        End Property

        ''' <summary>
        ''' With "First", "M" and "Last" this returns "Last, First M"; with no initial it returns
        ''' "Last, First". Before any name is set, the result is ", ".
        ''' </summary>
        <Extras.NotMapped>
        Public ReadOnly Property FullNameLastFirst() As String
            Get
                If String.IsNullOrEmpty(_middleInit) = True Then
                    Return _lastName & ", " & _firstName
                Else
                    Return _lastName & ", " & _firstName & " " & _middleInit
                End If
            End Get
        End Property

        ''' <summary>
        ''' No change event is raised under this name by the name setters, which announce only Name
        ''' and Initials.
        ''' </summary>
        <Extras.NotMapped>
        Public ReadOnly Property Initials() As String
            Get
                If String.IsNullOrEmpty(_middleInit) = True Then
                    ' Letters are joined without spaces, unlike Person.Initials. Needs non-empty
                    ' first and last names; an unset name throws NullReferenceException.
                    Return _firstName.Substring(0, 1) & _lastName.Substring(0, 1)
                Else
                    ' The whole middle initial is inserted, not just its first character. For
                    ' example, "First", "MI" and "Last" give "FMIL".
                    Return _firstName.Substring(0, 1) & _middleInit & _lastName.Substring(0, 1)
                End If
            End Get
        End Property

#End Region

#Region "Name Related"

        ''' <summary>
        ''' The value is stored trimmed, so "  First " becomes "First". Only Name and Initials are
        ''' announced, not FirstName or FullNameLastFirst.
        ''' </summary>
        <Extras.NotMapped>
        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(value As String)
                ' Nothing throws NullReferenceException from Trim. The value is stored and events
                ' raised even when it is unchanged.
                _firstName = value.Trim
                Me.NotifyPropertyChanged("Name")
                Me.NotifyPropertyChanged("Initials")
            End Set
        End Property

        <Extras.NotMapped>
        Public Property MiddleInit() As String
            Get
                Return _middleInit
            End Get
            Set(value As String)
                ' Trimmed like the other name parts. A value of spaces becomes "", which Name,
                ' FullNameLastFirst and Initials all treat as no middle initial.
                _middleInit = value.Trim
                Me.NotifyPropertyChanged("Name")
                Me.NotifyPropertyChanged("Initials")
            End Set
        End Property

        <Extras.NotMapped>
        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(value As String)
                ' Trimmed and announced the same way as FirstName.
                _lastName = value.Trim
                Me.NotifyPropertyChanged("Name")
                Me.NotifyPropertyChanged("Initials")
            End Set
        End Property

#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Get a ZalneVel User - throw an exception if not found
        ''' </summary>
        Public Overloads Shared Function Load(ByVal zalnevelUserID As Integer) As ZalneVelUser
            ' The key must be set before Load, because InternalRead passes ZalneVelUserId as the
            ' @ZalneVelUserID parameter. The returned object is fully populated or the call has
            ' thrown.
            Dim user As New ZalneVelUser
            ' Goes through ZalneVelUserId, which clears the new flag. A missing row throws
            ' DBConcurrencyException from Load.
            user.PrimaryKey = zalnevelUserID
            user.Load()

            Return user
        End Function

#End Region

#Region "DB Related [Insert, Update, Delete, Restore Orig Values]"

        ''' <summary>
        ''' Delete, insert and update all throw NotSupportedException, so through this class the
        ''' record can only be read.
        ''' </summary>
        Protected Overrides Sub InternalDelete(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            ' Both Using blocks dispose the data access object and the table even when the read or
            ' a cast throws.
            Using dal As New DataAccessLayer.SqlDataAccessLayer
                dal.CreateConnection(DataAccessLayer.DatabaseHelper.GetConnectionString)

                ' Runs the read procedure with the current key as its only parameter.
                dal.Query = "G_ZalneVelUser_Read"
                dal.AddParameter("@ZalneVelUserID", ZalneVelUserId)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' Exactly one row is required; none or several throw DBConcurrencyException.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        ' Each value goes through its property setter, so change events fire
                        ' during the load and the name parts are trimmed. A DBNull column fails
                        ' DirectCast with InvalidCastException before any setter runs.
                        Title = DirectCast(dt.Rows(0)("Title"), String)
                        ' PersonID and UserGroupTID must come back as int and IsActive as bit,
                        ' since DirectCast does not convert between numeric types.
                        PersonId = DirectCast(dt.Rows(0)("PersonID"), Integer)
                        Identifier = DirectCast(dt.Rows(0)("Identifier"), String)
                        Username = DirectCast(dt.Rows(0)("UserName"), String)
                        UserGroupTId = DirectCast(dt.Rows(0)("UserGroupTID"), Integer)
                        IsActive = DirectCast(dt.Rows(0)("IsActive"), Boolean)
                        ' MiddleInit also goes through DirectCast to String, so a DBNull middle
                        ' initial throws rather than loading as empty.
                        FirstName = DirectCast(dt.Rows(0)("FirstName"), String)
                        MiddleInit = DirectCast(dt.Rows(0)("MiddleInit"), String)
                        LastName = DirectCast(dt.Rows(0)("LastName"), String)
                    Else
                        Throw New DBConcurrencyException
                    End If
                End Using

            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Copies the key and the six mapped values from the given instance and takes over its
        ''' originally loaded data. The first name, middle initial and last name keep their current
        ''' values.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(obj As Object)
            ' Nothing is ignored. Fields are copied directly, so no change events fire.
            If obj Is Nothing Then Return

            ' Any non-null object of another type throws instead of being ignored.
            If TypeOf obj Is ZalneVelUser = False Then Throw New InvalidCastException

            Dim source As ZalneVelUser = CType(obj, ZalneVelUser)
            ' Another instance's private fields are reachable here because both are the same
            ' class. Writing the key field directly skips SetNewFlag, so the new flag is not
            ' changed by a restore.
            Me._zalneVelUserId = source._zalneVelUserId
            Me._title = source._title
            Me._personId = source._personId
            Me._identifier = source._identifier
            Me._username = source._username
            Me._userGroupTId = source._userGroupTId
            Me._isActive = source._isActive
            ' Hands the source's saved load snapshot to StoreLoadedData on this instance.
            StoreLoadedData(source._originallyLoadedData)
        End Sub

#End Region

#Region "Equality Methods - Override Object.Equals()"

        ''' <summary>
        ''' Equality covers the key and the six mapped values only. Two users that differ only in
        ''' their name parts compare equal.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            ' An object of another type is not equal.
            If TypeOf obj Is ZalneVelUser = False Then
                Return False
            End If

            Dim comp As ZalneVelUser = CType(obj, ZalneVelUser)

            ' VB's = on strings treats Nothing and "" as equal. An unloaded Title therefore equals
            ' an empty one, while the String.Equals checks in the setters tell them apart.
            Return ZalneVelUserId = comp.ZalneVelUserId AndAlso
              Title = comp.Title AndAlso
              PersonId = comp.PersonId AndAlso
              Identifier = comp.Identifier AndAlso
              Username = comp.Username AndAlso
              UserGroupTId = comp.UserGroupTId AndAlso
              IsActive = comp.IsActive
        End Function

#End Region


    End Class

End Namespace
