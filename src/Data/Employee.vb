' Builds a read-only view of one employee from a stored procedure that returns several result
' sets, and formats it for display. Load fills the Friend fields and the nested EmployeeSchool
' from the first row of the first result set. It then moves past the second result set and hands
' the same reader to the address and phone readers, which each advance it once more. Those two
' readers pass their values through SetAddressInformation and SetPhoneInformation, which trim the
' values and keep the defaults for empty input. The properties turn the 1/1/1900 date, the "U"
' gender code and empty strings into "Unknown" or empty text.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.Support
Imports PayrollDirectDeposit.DataAccessLayer

Namespace Data

''' <summary>
''' Represents one employee
''' </summary>
Public NotInheritable Class Employee

  ''' <summary>
  ''' Holds the ids shared with EmployeeSchool. Load sets only its EmployeeSchoolId, PersonId and
  ''' SchoolId, and PersonID and EmployeeSchoolID read through it.
  ''' </summary>
  Friend _employeeSchool As New EmployeeSchool
  Friend _firstName As String = String.Empty
  Friend _middleInit As String = String.Empty
  Friend _lastName As String = String.Empty
  ''' <summary>
  ''' 1/1/1900 marks an unknown date of birth. DOB compares against this exact value, so a row that
  ''' stores that date also shows as "Unknown".
  ''' </summary>
  Friend _dOB As Date = #1/1/1900#
  ''' <summary>
  ''' "U" is the default code, which Gender shows as "Unknown" until Load stores the row's code.
  ''' </summary>
  Friend _gender As String = "U"
  Friend _email As String = String.Empty
  Friend _photoData As Byte()
  Friend _primaryWorkAreaId As Integer
  Friend _isHidden As Boolean
  Friend _primarySchoolId As Integer
  Friend _employmentStatus As String = String.Empty
  Friend _primarySchool As String = String.Empty
  Friend _primaryWorkArea As String = String.Empty
  ''' <summary>
  ''' These private fields are written only by Load or by the two Set methods below.
  ''' </summary>
  Private _identificationNumber As String = String.Empty
  Private _address1 As String = String.Empty
  Private _address2 As String = String.Empty
  Private _city As String = String.Empty
  Private _region As String = String.Empty
  Private _postalCode As String = String.Empty
  Private _phoneNumber1 As String = String.Empty
  Private _phoneNumber1Tooltip As String = String.Empty
  Private _phoneNumber2 As String = String.Empty
  Private _phoneNumber2Tooltip As String = String.Empty
  Private _phoneNumber3 As String = String.Empty
  Private _phoneNumber3Tooltip As String = String.Empty
  ''' <summary>
  ''' Both dates keep 1/1/1900 when their column is NULL, and unlike DOB their properties return
  ''' that value as it is.
  ''' </summary>
  Friend _hireDate As Date = #1/1/1900#
  Friend _employmentStatusDate As Date = #1/1/1900#

#Region "Methods"

  ''' <summary>
  ''' A field is overwritten only for a non-empty argument, so Nothing or "" keeps the current value
  ''' (empty by default) rather than clearing it. A value of only spaces still passes the test and
  ''' trims to "".
  ''' </summary>
  Friend Sub SetAddressInformation(address1 As String,
                                   address2 As String,
                                   city As String,
                                   region As String,
                                   postalCode As String)

    If Not String.IsNullOrEmpty(address1) Then _address1 = address1.Trim
    If Not String.IsNullOrEmpty(address2) Then _address2 = address2.Trim
    If Not String.IsNullOrEmpty(city) Then _city = city.Trim
    If Not String.IsNullOrEmpty(region) Then _region = region.Trim
    If Not String.IsNullOrEmpty(postalCode) Then _postalCode = postalCode.Trim

  End Sub

  Friend Sub SetPhoneInformation(phoneNumber1 As String, phoneNumber1Tooltip As String,
                               phoneNumber2 As String, phoneNumber2Tooltip As String,
                               phoneNumber3 As String, phoneNumber3Tooltip As String)

    ' Numbers arrive as "area-number". The leading-dash trim removes the separator left by an
    ' empty first part, so "" and "5551234" give "-5551234", which is stored as "5551234".
    If Not String.IsNullOrEmpty(phoneNumber1) Then _phoneNumber1 = phoneNumber1.Trim.TrimStart("-"c)
    If Not String.IsNullOrEmpty(phoneNumber1Tooltip) Then _phoneNumber1Tooltip = phoneNumber1Tooltip.Trim
    If Not String.IsNullOrEmpty(phoneNumber2) Then _phoneNumber2 = phoneNumber2.Trim.TrimStart("-"c)
    If Not String.IsNullOrEmpty(phoneNumber2Tooltip) Then _phoneNumber2Tooltip = phoneNumber2Tooltip.Trim
    If Not String.IsNullOrEmpty(phoneNumber3) Then _phoneNumber3 = phoneNumber3.Trim.TrimStart("-"c)
    If Not String.IsNullOrEmpty(phoneNumber3Tooltip) Then _phoneNumber3Tooltip = phoneNumber3Tooltip.Trim

  End Sub
#End Region

#Region "Properties"

  ''' <summary>
  ''' Both ids are 0 when Load found no row, because the EmployeeSchool fields keep their defaults.
  ''' </summary>
  Public ReadOnly Property PersonID() As Integer
    Get
      Return EmployeeSchool.PersonId
    End Get
  End Property

  Public ReadOnly Property EmployeeSchoolID() As Integer
    Get
      Return EmployeeSchool.EmployeeSchoolId
    End Get
  End Property

  Public ReadOnly Property EmployeeSchool() As EmployeeSchool
    Get
      Return _employeeSchool
    End Get
  End Property

  Public ReadOnly Property DOB() As String
    Get
      If _dOB = #1/1/1900# Then
        Return "Unknown"
      Else
        ' The format gives the full month name, a two-digit day and a four-digit year, so 3 March
        ' 1980 gives "March 03, 1980"; the month name follows the current culture.
        Return _dOB.ToString("MMMM dd, yyyy")
      End If
    End Get
  End Property

  Public ReadOnly Property Gender() As String
    Get
      Dim genderLabel As String

      ' _gender is set only by Load, so an instance Load did not fill keeps "U" and shows
      ' "Unknown". Codes match in either case, and any other code is shown as stored.
      Select Case _gender.ToUpper
        Case "M"
          genderLabel = "Male"
        Case "F"
          genderLabel = "Female"
        Case "U"
          genderLabel = "Unknown"
        Case Else
          genderLabel = _gender
      End Select

      Return genderLabel
    End Get
  End Property

  Public ReadOnly Property Email() As String
    Get
      Return _email
    End Get
  End Property

  Public ReadOnly Property PhotoData() As Byte()
    Get
      Return _photoData
    End Get
  End Property

  Public ReadOnly Property FirstName() As String
    Get
      Return _firstName
    End Get
  End Property

  Public ReadOnly Property MiddleInit() As String
    Get
      Return _middleInit
    End Get
  End Property

  Public ReadOnly Property LastName() As String
    Get
      Return _lastName
    End Get
  End Property

  Public ReadOnly Property FullNameLastFirst() As String
    Get
      ' Trim drops the trailing space when there is no middle initial. "Smith", "John", "" gives
      ' "Smith, John", and with "Q" it gives "Smith, John Q".
      Return _lastName & ", " & (_firstName & " " & _middleInit).Trim
    End Get
  End Property

  Public ReadOnly Property FullNameFirstLast() As String
    Get
      ' The initial is tested so that no double space appears: "John", "", "Smith" gives "John
      ' Smith".
      If String.IsNullOrEmpty(_middleInit) Then
        Return _firstName & " " & _lastName
      Else
        Return _firstName & " " & _middleInit & " " & _lastName
      End If
    End Get
  End Property

  Public ReadOnly Property Initials() As String
    Get
      If String.IsNullOrEmpty(_middleInit) Then
        ' Left gives an empty initial for an empty name, as on the instance Load returns when no
        ' row is found.
        Return Left(_firstName, 1) & " " & Left(_lastName, 1)
      Else
        ' Only the first and last names are cut to one character; the middle initial is used as
        ' stored.
        Return Left(_firstName, 1) & " " & _middleInit & " " & Left(_lastName, 1)
      End If
    End Get
  End Property

  Public ReadOnly Property Age() As String
    Get
      ' The 1/1/1900 default is passed on as it is, with no "Unknown" check like the one in DOB.
      Return Person.AgeOfPerson(
        _dOB,
        Date.Today,
        AgeTypeDisplay.Long,
        False)
    End Get
  End Property

  Public ReadOnly Property IsHidden() As Boolean
    Get
      Return _isHidden
    End Get
  End Property

  Public ReadOnly Property PrimaryWorkAreaId() As Integer
    Get
      Return _primaryWorkAreaId
    End Get
  End Property

  Public ReadOnly Property PrimarySchoolId() As Integer
    Get
      Return _primarySchoolId
    End Get
  End Property

  Public ReadOnly Property EmploymentStatus() As String
    Get
      Return _employmentStatus
    End Get
  End Property

  Public ReadOnly Property EmploymentStatusDate() As Date
    Get
      Return _employmentStatusDate
    End Get
  End Property

  Public ReadOnly Property HireDate() As Date
    Get
      Return _hireDate
    End Get
  End Property

  Public ReadOnly Property PrimarySchool() As String
    Get
      Return _primarySchool
    End Get
  End Property

  Public ReadOnly Property PrimaryWorkArea() As String
    Get
      Return _primaryWorkArea
    End Get
  End Property

  Public ReadOnly Property IdentificationNumber() As String
    Get
      Return _identificationNumber
    End Get
  End Property

  Public Overloads ReadOnly Property Address1() As String
    Get
      Return _address1
    End Get
  End Property

  Public Overloads ReadOnly Property Address2() As String
    Get
      Return _address2
    End Get
  End Property

  Public Overloads ReadOnly Property City() As String
    Get
      Return _city
    End Get
  End Property

  Public Overloads ReadOnly Property Region() As String
    Get
      Return _region
    End Get
  End Property

  Public Overloads ReadOnly Property PostalCode() As String
    Get
      Return _postalCode
    End Get
  End Property

  Public ReadOnly Property Address() As String
    Get
      ' "Unknown" is shown only when all five parts are empty. Any single non-empty part produces
      ' the multi-line form.
      If String.IsNullOrEmpty(_address1) AndAlso
         String.IsNullOrEmpty(_address2) AndAlso
         String.IsNullOrEmpty(_city) AndAlso
         String.IsNullOrEmpty(_region) AndAlso
         String.IsNullOrEmpty(_postalCode) Then
        Return "Unknown"
      Else
        Dim currentAddress As String

        ' The first line always ends in a newline, so an empty address1 gives a blank first line.
        currentAddress = _address1 & Environment.NewLine

        If Not String.IsNullOrEmpty(_address2) Then currentAddress &= _address2 & Environment.NewLine

        currentAddress &= _city

        If Not String.IsNullOrEmpty(_region) Then currentAddress &= ", " & _region

        ' "1 Main St", "", "Springfield", "IL", "62701" gives "1 Main St", a newline, then
        ' "Springfield, IL  62701", with two spaces before the postal code. Without a region the
        ' comma is dropped.
        currentAddress &= "  " & _postalCode

        Return currentAddress
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber1() As String
    Get
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return "Unknown"
      Else
        Return _phoneNumber1
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber1Tooltip() As String
    Get
      ' This tooltip and the later numbers and tooltips all test the first number. When it is
      ' empty they return "", so a second or third number is shown only when a first number
      ' exists.
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return String.Empty
      Else
        Return _phoneNumber1Tooltip
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber2() As String
    Get
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return String.Empty
      Else
        Return _phoneNumber2
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber2Tooltip() As String
    Get
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return String.Empty
      Else
        Return _phoneNumber2Tooltip
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber3() As String
    Get
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return String.Empty
      Else
        Return _phoneNumber3
      End If
    End Get
  End Property

  Public ReadOnly Property PhoneNumber3Tooltip() As String
    Get
      If String.IsNullOrEmpty(_phoneNumber1) Then
        Return String.Empty
      Else
        Return _phoneNumber3Tooltip
      End If
    End Get
  End Property
#End Region

  ''' <summary>
  ''' An Employee is always returned. When the procedure returns no row, the instance keeps every
  ''' default, so the ids are 0 and the name fields are empty.
  ''' </summary>
  Public Shared Function Load(employeeSchoolId As Integer, Optional includeImmunizations As Boolean = True) As Employee

    Dim employee As Employee = New Employee

    ' The nested Using blocks dispose the reader before the data access object, and both are
    ' disposed even when a Get call throws.
    Using access As SqlDataAccessLayer = New SqlDataAccessLayer
      access.CreateConnection(DatabaseHelper.GetConnectionString())
      access.Query = "PR_EmployeeSchool_LoadByEmployeeSchoolID"
      access.AddParameter("@EmployeeSchoolID", employeeSchoolId)

      Using reader As SqlDataReader = access.ExecuteReader
        If reader.Read Then
          ' The id comes from the argument, not from the row. Setting it through EmployeeSchool's
          ' property also calls SetNewFlag(False) there.
          employee._employeeSchool.EmployeeSchoolId = employeeSchoolId
          employee._employeeSchool.PersonId = reader.GetInt32(0)
          employee._employeeSchool.SchoolId = reader.GetInt32(1)
          ' Columns are read by position, so the procedure's column order must match these
          ' indexes. GetString, GetInt32 and GetDateTime throw on NULL, and only columns 17 and 18
          ' are checked first.
          employee._firstName = reader.GetString(2)
          employee._middleInit = reader.GetString(3)
          employee._lastName = reader.GetString(4)
          employee._dOB = reader.GetDateTime(5)
          employee._gender = reader.GetString(6)
          employee._email = reader.GetString(7)
          employee._photoData = DatabaseHelper.ReadBytes(reader, 8)
          employee._identificationNumber = reader.GetString(10)
          employee._primaryWorkAreaId = reader.GetInt32(11)
          employee._isHidden = reader.GetBoolean(12)
          employee._primarySchoolId = reader.GetInt32(13)
          employee._employmentStatus = reader.GetString(14)
          employee._primaryWorkArea = reader.GetString(15)
          employee._primarySchool = reader.GetString(16)

          If Not reader.IsDBNull(17) Then
            employee._hireDate = reader.GetDateTime(17)
          End If

          If Not reader.IsDBNull(18) Then
            employee._employmentStatusDate = reader.GetDateTime(18)
          End If

          ' This moves to the second result set. Each Set method below calls NextResult again
          ' before reading, so the address comes from the third result set and the phones from the
          ' fourth, and the order of these three calls must stay as it is.
          reader.NextResult()

          employee.SetPayorAddressInformationFromDataReader(reader)

          employee.SetPayorPhoneInformationFromDataReader(reader)

        End If
      End Using
    End Using

    Return employee

  End Function

  ''' <summary>
  ''' Get the address information from the reader
  ''' </summary>
  ''' <param name="accountReader"></param>
  Friend Sub SetPayorAddressInformationFromDataReader(accountReader As SqlDataReader)

    ' The reader must still be on the previous result set, because this method advances it itself.
    If accountReader Is Nothing Then Throw New ArgumentNullException("accountReader")

    ' AndAlso stops at the first failing test, so a missing result set, an empty one, or one with
    ' other than five columns leaves the address defaults. Only the first row is used.
    If accountReader.NextResult AndAlso _
       accountReader.Read AndAlso _
       accountReader.FieldCount = 5 Then

      SetAddressInformation(accountReader.GetString(0), _
                            accountReader.GetString(1), _
                            accountReader.GetString(2), _
                            accountReader.GetString(3), _
                            accountReader.GetString(4))
    End If

  End Sub

  ''' <summary>
  ''' Get the phone information from the reader
  ''' </summary>
  ''' <param name="accountReader"></param>
  Friend Sub SetPayorPhoneInformationFromDataReader(accountReader As SqlDataReader)

    If accountReader Is Nothing Then Throw New ArgumentNullException("accountReader")

    ' Exactly four columns are needed. By their use below, columns 0 and 1 are joined into the
    ' number, column 2 is the label and column 3 is the extension.
    If accountReader.NextResult AndAlso _
       accountReader.Read AndAlso _
       accountReader.FieldCount = 4 Then

      Dim phoneNumberStrings As New List(Of String)
      Dim phoneTooltipStrings As New List(Of String)

      ' Do...Loop While processes the row already read by the test above before reading more, so
      ' every row is added to the lists, but only the first three are passed on.
      Do
        phoneNumberStrings.Add(String.Format("{0}-{1}", accountReader.GetString(0), accountReader.GetString(1)))

        Dim tooltipString As String = accountReader.GetString(2).Trim
        Dim extension As String = accountReader.GetString(3).Trim
        ' An extension is added after a spaced dash, so "Home" and "12" give "Home - 12". An empty
        ' extension leaves "Home".
        If Not String.IsNullOrEmpty(extension) Then tooltipString &= " - " & extension
        phoneTooltipStrings.Add(tooltipString)
      Loop While accountReader.Read

      ' Padding to three keeps the indexes below in range when fewer than three rows came back.
      ' The empty entries then leave those phone fields unchanged.
      While phoneNumberStrings.Count < 3
        phoneNumberStrings.Add(String.Empty)
      End While

      While phoneTooltipStrings.Count < 3
        phoneTooltipStrings.Add(String.Empty)
      End While

      SetPhoneInformation(phoneNumberStrings(0), phoneTooltipStrings(0),
                          phoneNumberStrings(1), phoneTooltipStrings(1),
                          phoneNumberStrings(2), phoneTooltipStrings(2))
    End If

  End Sub

End Class
End Namespace
