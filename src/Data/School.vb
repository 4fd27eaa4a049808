Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
Imports System.Data.SqlClient

Namespace Data

  ''' <summary>
  ''' Class that stores school Data Model.
  ''' </summary>
  Public NotInheritable Class School
    Inherits EditableDataType

    ''' <summary>
    ''' the School ID
    ''' </summary>
    Private _schoolId As Integer

    ''' <summary>
    ''' Related Region PK
    ''' </summary>
    Private _regionId As Integer

    ''' <summary>
    ''' the code of the school
    ''' </summary>
    Private _code As String = String.Empty

    ''' <summary>
    ''' the director of the school
    ''' </summary>
    Private _director As String = String.Empty

    ''' <summary>
    ''' the email address of the school
    ''' </summary>
    Private _emailAddress As String = String.Empty

    ''' <summary>
    ''' the name of the school
    ''' </summary>
    Private _schoolName As String = String.Empty

    ''' <summary>
    ''' the address1 of the school
    ''' </summary>
    Private _address1 As String = String.Empty

    ''' <summary>
    ''' the address2 of the school
    ''' </summary>
    Private _address2 As String = String.Empty

    ''' <summary>
    ''' the city
    ''' </summary>
    Private _city As String = String.Empty

    ''' <summary>
    ''' the region of the school
    ''' </summary>
    Private _region As String = String.Empty

    ''' <summary>
    ''' the postal code
    ''' </summary>
    Private _postalCode As String = String.Empty

    ''' <summary>
    ''' the area code
    ''' </summary>
    Private _areaCode1 As String = String.Empty


    ''' <summary>
    ''' the phone number
    ''' </summary>
    Private _phoneNumber1 As String = String.Empty

    ''' <summary>
    ''' the area code 2
    ''' </summary>
    Private _areaCode2 As String = String.Empty

    ''' <summary>
    ''' the phone number 2
    ''' </summary>
    Private _phoneNumber2 As String = String.Empty

    ''' <summary>
    ''' the area code fax
    ''' </summary>
    Private _areaCodeFax As String = String.Empty

    ''' <summary>
    ''' the fax number
    ''' </summary>
    Private _faxNumber As String = String.Empty

    ''' <summary>
    ''' the sort order
    ''' </summary>
    Private _sortOrder As Integer

    ''' <summary>
    ''' the MTmeal Ids
    ''' </summary>
    Private _mTMealIDs As String = String.Empty

    ''' <summary>
    ''' the MTmeal Abbs
    ''' </summary>
    Private _mTMealAbbs As String = String.Empty

    ''' <summary>
    ''' Name of the region
    ''' </summary>
    Private _regionName As String = String.Empty

    ''' <summary>
    ''' What the next read sends as @SchoolOnlyLogo; Load(schoolOnlyLogo) sets it.
    ''' </summary>
    Private _schoolOnlyLogo As Boolean = True

    ''' <summary>
    ''' create default School.
    ''' </summary>
    Public Sub New()
      ' initialize for use case of adding new school
    End Sub

    ''' <summary>
    ''' initialize new school for insert
    ''' </summary>
    ''' <param name="region"></param>
    ''' <remarks></remarks>
    Public Sub New(region As Integer)
      ' initialize for use case of adding new school
      _regionId = region
      ' The field is written directly, so no RegionId notification is raised for this initial
      ' value. Clearing the new flag here makes the instance behave to the base class like an
      ' existing record even though SchoolId is still 0.
      SetNewFlag(False) ' mark as not new to enable save (based on caller's action)
    End Sub

    ''' <summary>
    ''' return loaded school instance
    ''' </summary>
    ''' <param name="schoolId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function Load(schoolId As Integer) As School
      ' The initializer goes through the SchoolId setter. A non-zero id raises SchoolId
      ' notification and clears the new flag. An id of 0 equals the default, so neither happens.
      Dim instance As New School With {
        .SchoolId = schoolId
      }
      ' This parameterless Load is the one inherited from EditableDataType. Neither Load declared
      ' in this class can be called without an argument.
      instance.Load()
      Return instance
    End Function

    ''' <summary>
    ''' Implement School Primary Key property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property PrimaryKey As Integer
      Get
        ' Getting or setting the key goes through SchoolId, so a key change has the same effects
        ' as setting SchoolId directly.
        Return SchoolId
      End Get
      Set(value As Integer)
        SchoolId = value
      End Set
    End Property

    ''' <summary>
    ''' Get or set the SchoolID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SchoolId As Integer
      Get
        Return _schoolId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_schoolId) Then
          ' set value
          _schoolId = value
          ' notify change
          NotifyPropertyChanged("SchoolId")

          ' now tell the base class to try to save the object
          SetNewFlag(False)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Related region PK
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RegionId As Integer
      Get
        ' Unlike SchoolId, changing RegionId does not touch the new flag. RegionName is not
        ' refreshed when RegionId changes; only InternalRead sets it.
        Return _regionId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_regionId) Then
          ' set value
          _regionId = value
          ' notify change
          NotifyPropertyChanged("RegionId")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Read-only RegionName.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RegionName As String
      Get
        ' This value is only ever assigned by InternalRead. Until a row is read it stays
        ' String.Empty.
        Return _regionName
      End Get
    End Property


    ''' <summary>
    ''' Get or set the Code.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Code As String
      Get
        ' Every string setter in this class rejects Nothing, and every backing field starts as
        ' String.Empty, so these getters never return Nothing. The change test uses String.Equals,
        ' which is ordinal and case-sensitive, so changing only the case, for example "ab" to
        ' "AB", still raises notification.
        Return _code
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_code) Then
          ' set value
          _code = value
          ' notify change
          NotifyPropertyChanged("Code")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the Director.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Director As String
      Get
        Return _director
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_director) Then
          ' set value
          _director = value
          ' notify change
          NotifyPropertyChanged("Director")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the EmailAddress.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EmailAddress As String
      Get
        Return _emailAddress
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_emailAddress) Then
          ' set value
          _emailAddress = value
          ' notify change
          NotifyPropertyChanged("EmailAddress")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the SchoolName.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SchoolName As String
      Get
        Return _schoolName
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_schoolName) Then
          ' set value
          _schoolName = value
          ' notify change
          NotifyPropertyChanged("SchoolName")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the Address1.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Address1 As String
      Get
        Return _address1
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_address1) Then
          ' set value
          _address1 = value
          ' notify change
          NotifyPropertyChanged("Address1")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the Address2.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Address2 As String
      Get
        Return _address2
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_address2) Then
          ' set value
          _address2 = value
          ' notify change
          NotifyPropertyChanged("Address2")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the City.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property City As String
      Get
        Return _city
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_city) Then
          ' set value
          _city = value
          ' notify change
          NotifyPropertyChanged("City")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the Region.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Region As String
      Get
        Return _region
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_region) Then
          ' set value
          _region = value
          ' notify change
          NotifyPropertyChanged("Region")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the PostalCode.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PostalCode As String
      Get
        Return _postalCode
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_postalCode) Then
          ' set value
          _postalCode = value
          ' notify change
          NotifyPropertyChanged("PostalCode")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the AreaCode1.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AreaCode1 As String
      Get
        Return _areaCode1
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_areaCode1) Then
          ' set value
          _areaCode1 = value
          ' notify change
          NotifyPropertyChanged("AreaCode1")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the PhoneNumber1.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PhoneNumber1 As String
      Get
        Return _phoneNumber1
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_phoneNumber1) Then
          ' set value
          _phoneNumber1 = value
          ' notify change
          NotifyPropertyChanged("PhoneNumber1")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the AreaCode2.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AreaCode2 As String
      Get
        Return _areaCode2
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_areaCode2) Then
          ' set value
          _areaCode2 = value
          ' notify change
          NotifyPropertyChanged("AreaCode2")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the PhoneNumber2.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PhoneNumber2 As String
      Get
        Return _phoneNumber2
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_phoneNumber2) Then
          ' set value
          _phoneNumber2 = value
          ' notify change
          NotifyPropertyChanged("PhoneNumber2")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the AreaCodeFax.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AreaCodeFax As String
      Get
        Return _areaCodeFax
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_areaCodeFax) Then
          ' set value
          _areaCodeFax = value
          ' notify change
          NotifyPropertyChanged("AreaCodeFax")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the FaxNumber.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FaxNumber As String
      Get
        Return _faxNumber
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_faxNumber) Then
          ' set value
          _faxNumber = value
          ' notify change
          NotifyPropertyChanged("FaxNumber")
        End If
      End Set
    End Property


    ''' <summary>
    ''' Get or set the Sort Order Number.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SortOrder As Integer
      Get
        ' An Integer cannot be Nothing, so this setter has no null check. It starts at 0 until a
        ' row is read.
        Return _sortOrder
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_sortOrder) Then
          ' set value
          _sortOrder = value
          ' notify change
          NotifyPropertyChanged("SortOrder")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the MTMealIDs.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MTMealIDs As String
      Get
        Return _mTMealIDs
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_mTMealIDs) Then
          ' set value
          _mTMealIDs = value
          ' notify change
          NotifyPropertyChanged("MTMealIDs")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the MTMealAbbs.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MTMealAbbs As String
      Get
        Return _mTMealAbbs
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' has value changed?
        If Not value.Equals(_mTMealAbbs) Then
          ' set value
          _mTMealAbbs = value
          ' notify change
          NotifyPropertyChanged("MTMealAbbs")
        End If
      End Set
    End Property

    ''' <summary>
    ''' redraw class from school repository
    ''' </summary>
    ''' <param name="schoolOnlyLogo"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Load(schoolOnlyLogo As Boolean)
      ' This reads directly from InternalRead using the current SchoolId.
      _schoolOnlyLogo = schoolOnlyLogo
      InternalRead()
    End Sub

#Region " Not Supported Save Delete Update Function"
    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' InternalRead a School Row 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalRead()
      ' The Using block disposes the data access layer even when one of the casts below throws.
      Using dal As New SqlDataAccessLayer()
        dal.CreateConnection(DatabaseHelper.GetConnectionString())

        dal.Query = "G_Schools_Read"
        dal.AddParameter("@SchoolID", SchoolId)
        ' @SchoolOnlyLogo is True unless Load(False) asked otherwise.
        dal.AddParameter("@SchoolOnlyLogo", _schoolOnlyLogo)

        Using table As DataTable = dal.ExecuteDataTable()
          ' A result is applied only when it has exactly one row. With no rows, or with more than
          ' one, every property keeps its current value and no error is raised.
          If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
            ' we got a hit

            RegionId = DirectCast(table.Rows(0)("RegionID"), Integer)
            ' DirectCast throws InvalidCastException on a DBNull value, so each of these columns
            ' must come back non-null. If one throws partway, the properties assigned before it
            ' keep their new values. Each assignment goes through a property setter, so each
            ' changed value raises PropertyChanged.
            Code = DirectCast(table.Rows(0)("Code"), String)
            Director = DirectCast(table.Rows(0)("Director"), String)
            EmailAddress = DirectCast(table.Rows(0)("EmailAddress"), String)
            SchoolName = DirectCast(table.Rows(0)("SchoolName"), String)
            Address1 = DirectCast(table.Rows(0)("Address1"), String)
            Address2 = DirectCast(table.Rows(0)("Address2"), String)
            City = DirectCast(table.Rows(0)("City"), String)
            Region = DirectCast(table.Rows(0)("Region"), String)
            PostalCode = DirectCast(table.Rows(0)("PostalCode"), String)
            AreaCode1 = DirectCast(table.Rows(0)("AreaCode1"), String)
            PhoneNumber1 = DirectCast(table.Rows(0)("PhoneNumber1"), String)
            AreaCode2 = DirectCast(table.Rows(0)("AreaCode2"), String)
            PhoneNumber2 = DirectCast(table.Rows(0)("PhoneNumber2"), String)
            AreaCodeFax = DirectCast(table.Rows(0)("AreaCodeFax"), String)
            FaxNumber = DirectCast(table.Rows(0)("FaxNumber"), String)
            ' The SortOrder column must arrive as a SQL int. DirectCast will not widen a boxed
            ' smallint (Int16) or narrow a bigint (Int64); either one throws.
            SortOrder = DirectCast(table.Rows(0)("SortOrder"), Integer)
            ' This is written to the field because RegionName has no setter, so no change
            ' notification is raised for it.
            _regionName = DirectCast(table.Rows(0)("RegionName"), String)
          End If
        End Using

      End Using
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub RestoreOriginalValues(obj As Object)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' A School with the same key and the same stored values is treated as equal. Nothing or
    ''' another type is not equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
      Dim rhs As School = TryCast(obj, School)
      Return (rhs IsNot Nothing AndAlso Me.SchoolId = rhs.SchoolId AndAlso Me.RegionId = rhs.RegionId AndAlso
          Me.Code = rhs.Code AndAlso Me.Director = rhs.Director AndAlso Me.EmailAddress = rhs.EmailAddress AndAlso
          Me.SchoolName = rhs.SchoolName AndAlso Me.Address1 = rhs.Address1 AndAlso Me.Address2 = rhs.Address2 AndAlso
          Me.City = rhs.City AndAlso Me.Region = rhs.Region AndAlso Me.PostalCode = rhs.PostalCode AndAlso
          Me.AreaCode1 = rhs.AreaCode1 AndAlso Me.PhoneNumber1 = rhs.PhoneNumber1 AndAlso Me.AreaCode2 = rhs.AreaCode2 AndAlso
          Me.PhoneNumber2 = rhs.PhoneNumber2 AndAlso Me.AreaCodeFax = rhs.AreaCodeFax AndAlso Me.FaxNumber = rhs.FaxNumber AndAlso
          Me.SortOrder = rhs.SortOrder AndAlso Me.MTMealIDs = rhs.MTMealIDs AndAlso Me.MTMealAbbs = rhs.MTMealAbbs)
    End Function
#End Region
  End Class

  ''' <summary>
  ''' A work area record keyed by WorkAreaId, linked to a school and a department. It can only be
  ''' read: insert, update and delete all throw NotSupportedException.
  ''' </summary>
  Public NotInheritable Class WorkArea
    Inherits EditableDataType

    ''' <summary>
    ''' the WorkArea ID
    ''' </summary>
    Private _workAreaId As Integer

    ''' <summary>
    ''' the school ID
    ''' </summary>
    Private _schoolId As Integer

    ''' <summary>
    ''' Work Area's full name
    ''' </summary>
    Private _workAreaName As String

    ''' <summary>
    ''' Work Area department ID
    ''' </summary>
    Private _departmentId As Integer

    ''' <summary>
    ''' if active or inactive
    ''' </summary>
    Private _isActive As Boolean = True

    ''' <summary>
    ''' sort order
    ''' </summary>
    Private _sortOrder As Integer

    ''' <summary>
    ''' default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' return string representation of the work area
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function ToString() As String
      ' _workAreaName has no initializer, so this returns Nothing until a name is set or a row is
      ' read.
      Return WorkAreaName
    End Function

    ''' <summary>
    ''' Forces the sort order of all work areas to be properly grouped and ordered
    ''' </summary>
    Public Shared Sub FixSortOrder()
      ' The repair procedure is called with no parameters. Nothing here refreshes WorkArea
      ' instances already in memory, so their SortOrder keeps its old value until they are read
      ' again.
      Using dal As New SqlDataAccessLayer()
        dal.CreateConnection(DatabaseHelper.GetConnectionString())

        dal.Query = "G_WorkArea_RepairSortOrder"

        dal.ExecuteNonQuery()

      End Using
    End Sub

    ''' <summary>
    ''' Implement WorkArea Primary Key property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property PrimaryKey As Integer
      Get
        ' Setting the key goes through WorkAreaId, so a changed key also raises WorkAreaId
        ' notification and clears the new flag.
        Return WorkAreaId
      End Get
      Set(value As Integer)
        WorkAreaId = value
      End Set
    End Property

    ''' <summary>
    ''' Get or set the WorkArea ID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WorkAreaId As Integer
      Get
        ' A changed id raises notification and clears the new flag. Setting 0 on a fresh instance
        ' is no change, so the flag stays as it was.
        Return _workAreaId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_workAreaId) Then
          ' set value
          _workAreaId = value
          ' notify property changed
          NotifyPropertyChanged("WorkAreaId")

          ' commit new object
          Me.SetNewFlag(False)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Fk SchoolId
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SchoolId As Integer
      Get
        Return _schoolId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_schoolId) Then
          ' set value
          _schoolId = value
          ' notify property changed
          NotifyPropertyChanged("SchoolId")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the WorkAreaName.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WorkAreaName As String
      Get
        ' Before the change test, the setter trims the value. For example, " Kitchen " is stored
        ' as "Kitchen", and setting " Kitchen " again afterwards raises no notification. A value
        ' of Nothing throws ArgumentNullException.
        Return _workAreaName
      End Get
      Set(value As String)
        ' null check
        If value Is Nothing Then Throw New ArgumentNullException()
        ' trim it
        value = value.Trim()
        ' has value changed?
        If Not value.Equals(_workAreaName) Then
          ' set value
          _workAreaName = value
          ' notify property changed
          NotifyPropertyChanged("WorkAreaName")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Fk DepartmentId
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DepartmentId As Integer
      Get
        Return _departmentId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_departmentId) Then
          ' set value
          _departmentId = value
          ' notify property changed
          NotifyPropertyChanged("DepartmentId")
        End If
      End Set
    End Property

    ''' <summary>
    ''' is active?
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsActive As Boolean
      Get
        ' Defaults to True, so a work area that has not been read counts as active.
        Return _isActive
      End Get
      Set(value As Boolean)
        ' has value changed?
        If Not value.Equals(_isActive) Then
          ' set value
          _isActive = value
          ' notify property changed
          NotifyPropertyChanged("IsActive")
        End If
      End Set
    End Property

    ''' <summary>
    ''' position in list
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SortOrder As Integer
      Get
        Return _sortOrder
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_sortOrder) Then
          ' set value
          _sortOrder = value
          ' notify change
          NotifyPropertyChanged("SortOrder")
        End If
      End Set
    End Property

#Region " Not Supported Save Delete Update Function"
    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' InternalRead a WorkArea Row 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalRead()

      Using dal As New SqlDataAccessLayer()
        dal.CreateConnection(DatabaseHelper.GetConnectionString())

        dal.Query = "G_WorkArea_Read"
        dal.AddParameter("@WorkAreaID", WorkAreaId)

        Using table As DataTable = dal.ExecuteDataTable()
          ' As with School, only a single-row result is applied. Any other row count leaves every
          ' property unchanged without raising an error.
          If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
            ' we got a hit

            SchoolId = DirectCast(table.Rows(0)("SchoolID"), Integer)
            ' The name passes through the WorkAreaName setter, so the stored value is trimmed. The
            ' cast throws if the column is DBNull.
            WorkAreaName = DirectCast(table.Rows(0)("WorkAreaName"), String)
            DepartmentId = DirectCast(table.Rows(0)("DepartmentID"), Integer)
            ' The isActive column must be a SQL bit so that it arrives as a boxed Boolean; any
            ' other type makes DirectCast throw.
            IsActive = DirectCast(table.Rows(0)("isActive"), Boolean)
            SortOrder = DirectCast(table.Rows(0)("SortOrder"), Integer)
          End If
        End Using

      End Using

    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub RestoreOriginalValues(obj As Object)
    End Sub

    ''' <summary>
    ''' A WorkArea with all six fields equal is treated as equal. Names use the VB string =
    ''' operator, under which Nothing and an empty string compare equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
      If (obj Is Nothing) Then
        Return False
      End If
      If TypeOf obj Is WorkArea Then
        Dim rhs As WorkArea = CType(obj, WorkArea)
        ' note this is needed to say Equals, as with a sub-object, the DataObjectBase's = operator will be used and it
        ' simply compares object references.
        Return (Me.WorkAreaId = rhs.WorkAreaId AndAlso Me.SchoolId = rhs.SchoolId AndAlso
            Me.WorkAreaName = rhs.WorkAreaName AndAlso Me.DepartmentId = rhs.DepartmentId AndAlso
            Me.IsActive = rhs.IsActive AndAlso Me.SortOrder = rhs.SortOrder)
      End If
      Return False
    End Function
#End Region
  End Class

End Namespace
