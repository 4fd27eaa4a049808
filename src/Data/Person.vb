' Represents one person record read through the G_Person_Read stored procedure, with change
' notification on each settable value and derived display text for names and age. Setting
' PersonId, directly or through PrimaryKey, marks the instance as not new, and the shared Load
' overloads do this before calling the inherited Load. Name setters trim their input and also
' announce the derived name and initials properties, while DOB announces Age. Only reading is
' supported: the insert, update and delete overrides throw NotSupportedException. The shared
' AgeInMonths and AgeOfPerson helpers turn a birth date and a key date into a month count and a
' display string.
Imports PayrollDirectDeposit.Support.Base
Imports System.Drawing
Imports System.IO

Namespace Data

    ''' <summary>
    ''' Defaults describe an empty record: empty strings, gender "U", no photo, and 1/1/1900 for
    ''' both dates, which the age helpers read as no date.
    ''' </summary>
    Public Class Person
        Inherits EditableDataType

#Region "Constructors"

        ''' <summary>
        ''' Does not touch the new flag; only the Boolean overload below and the PersonId setter
        ''' change it.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passing False marks the instance as an existing record without assigning an id; passing
        ''' True does nothing beyond the default constructor.
        ''' </summary>
        Public Sub New(ByVal isNewPerson As Boolean)
            If isNewPerson = False Then
                SetNewFlag(False)
            End If
        End Sub

#End Region

#Region "Private Fields"

        Private _personId As Integer

        Private _firstName As String = String.Empty

        Private _middleInit As String = String.Empty

        Private _lastName As String = String.Empty

        ''' <summary>
        ''' 1/1/1900 is the floor the DOB setter clamps to, and the value AgeOfPerson and
        ''' AgeInMonths treat as no birth date.
        ''' </summary>
        Private _dob As Date = #1/1/1900#

        Private _gender As String = "U"

        Private _email As String = String.Empty

        ''' <summary>
        ''' Nothing means no photo, and PhotoImage then returns Nothing.
        ''' </summary>
        Private _photoData As Byte() = Nothing

        Private _photoDate As Date = #1/1/1900#

        Private _comment As String = String.Empty

        Private _identificationNumber As String = String.Empty

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Routes through PersonId, so assigning the key also raises PersonId's notification and
        ''' clears the new flag.
        ''' </summary>
        Public Overrides Property PrimaryKey As Integer
            Get
                Return Me.PersonId
            End Get
            Set(value As Integer)
                Me.PersonId = value
            End Set
        End Property

        <Extras.NotMapped>
        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                ' Only a different id counts: reassigning the current id neither notifies nor
                ' clears the new flag, so a fresh Person given id 0 keeps its flag as it was.
                If value.Equals(_personId) = False Then
                    _personId = value
                    Me.NotifyPropertyChanged("PersonId")

                    ' Clearing the flag marks the person as an existing record; nothing in this
                    ' type sets it back to True.
                    Me.SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                ' Null throws instead of being stored; the check comes before Trim, which cannot
                ' run on Nothing.
                If value Is Nothing Then Throw New ArgumentNullException()

                value = value.Trim

                ' The comparison uses the trimmed value and String.Equals is ordinal, so assigning
                ' " Ann " over "Ann" raises nothing, but "ann" over "Ann" counts as a change.
                If value.Equals(_firstName) = False Then
                    _firstName = value
                    Me.NotifyPropertyChanged("FirstName")
                    ' The three derived properties are built from the fields on each read, so they
                    ' are announced here to let bound views refresh them.
                    Me.NotifyPropertyChanged("FullNameLastFirst")
                    Me.NotifyPropertyChanged("FullNameFirstLast")
                    Me.NotifyPropertyChanged("Initials")
                End If
            End Set
        End Property

        Public Property MiddleInit() As String
            Get
                Return _middleInit
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException()

                ' The same trim-then-compare rule as FirstName applies; the middle initial is kept
                ' as entered, not cut to one character, so Initials and both full names show all
                ' of it.
                value = value.Trim

                If value.Equals(_middleInit) = False Then
                    _middleInit = value
                    Me.NotifyPropertyChanged("MiddleInit")
                    Me.NotifyPropertyChanged("FullNameLastFirst")
                    Me.NotifyPropertyChanged("FullNameFirstLast")
                    Me.NotifyPropertyChanged("Initials")
                End If
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException()

                ' Trimming turns a last name made only of spaces into an empty string, which
                ' FullNameLastFirst then renders as ", Ann".
                value = value.Trim

                If value.Equals(_lastName) = False Then
                    _lastName = value
                    Me.NotifyPropertyChanged("LastName")
                    Me.NotifyPropertyChanged("FullNameLastFirst")
                    Me.NotifyPropertyChanged("FullNameFirstLast")
                    Me.NotifyPropertyChanged("Initials")
                End If
            End Set
        End Property

        Public Property DOB() As Date
            Get
                Return _dob
            End Get
            Set(ByVal value As Date)
                ' The equality check runs before clamping: any date earlier than 1/1/1900 is
                ' stored as 1/1/1900, the no-date value for the age helpers.
                If value.Equals(_dob) = False Then
                    If value < #1/1/1900# Then value = #1/1/1900#

                    _dob = value
                    Me.NotifyPropertyChanged("DOB")
                    ' Age is computed from DOB, so it is announced with it.
                    Me.NotifyPropertyChanged("Age")
                End If
            End Set
        End Property

        Public Property Gender() As String
            Get
                Return _gender
            End Get
            Set(ByVal value As String)
                ' Gender, Email, Comment and IdentificationNumber reject null like the names but
                ' are stored untrimmed, so surrounding spaces count as a change.
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_gender) = False Then
                    _gender = value
                    Me.NotifyPropertyChanged("Gender")
                End If
            End Set
        End Property

        Public Property Email() As String
            Get
                Return _email
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_email) = False Then
                    _email = value
                    Me.NotifyPropertyChanged("Email")
                End If
            End Set
        End Property

        Public Property PhotoData() As Byte()
            Get
                Return _photoData
            End Get
            Set(ByVal value As Byte())
                ' Change is decided by reference: Nothing replacing a photo counts, any value
                ' replacing no photo counts (even Nothing over Nothing), and otherwise array
                ' Equals compares references, so a new array with the same bytes still notifies
                ' while the same instance does not.
                Dim propertyChanged As Boolean = False
                If value Is Nothing AndAlso _photoData IsNot Nothing Then
                    propertyChanged = True
                Else
                    If _photoData Is Nothing Then
                        propertyChanged = True
                    Else
                        propertyChanged = (value.Equals(_photoData) = False)
                    End If
                End If

                If propertyChanged = True Then
                    _photoData = value
                    Me.NotifyPropertyChanged("PhotoData")
                End If
            End Set
        End Property

        <Extras.NotMapped>
        Public ReadOnly Property PhotoImage() As Image
            Get
                If _photoData IsNot Nothing Then
                    ' Each read decodes a new Image from the stored bytes; Image.FromStream throws
                    ' ArgumentException if the bytes are not a readable image format.
                    Return Image.FromStream(New MemoryStream(_photoData))
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Property PhotoDate() As Date
            Get
                Return _photoDate
            End Get
            Set(ByVal value As Date)
                If value.Equals(_photoDate) = False Then
                    ' The same compare-then-clamp rule as DOB applies.
                    If value < #1/1/1900# Then value = #1/1/1900#

                    _photoDate = value
                    Me.NotifyPropertyChanged("PhotoDate")
                End If
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_comment) = False Then
                    _comment = value
                    Me.NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property

        Public Property IdentificationNumber() As String
            Get
                Return _identificationNumber
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then Throw New ArgumentNullException()

                If value.Equals(_identificationNumber) = False Then
                    _identificationNumber = value
                    Me.NotifyPropertyChanged("IdentificationNumber")
                End If
            End Set
        End Property

#End Region

#Region "Public ReadOnly Properties"

        <Extras.NotMapped>
        Public ReadOnly Property FullNameLastFirst() As String
            Get
                ' Trimming the first-plus-middle part drops the trailing space when MiddleInit is
                ' empty: "Ann" and "Lee" with no middle give "Lee, Ann", and with middle "Q" they
                ' give "Lee, Ann Q".
                Return _lastName & ", " & (_firstName & " " & _middleInit).Trim
            End Get
        End Property

        <Extras.NotMapped>
        Public ReadOnly Property FullNameFirstLast() As String
            Get
                ' Branches so that an empty middle initial does not leave a double space between
                ' the first and last names.
                If String.IsNullOrEmpty(_middleInit) = True Then
                    Return _firstName & " " & _lastName
                Else
                    Return _firstName & " " & _middleInit & " " & _lastName
                End If
            End Get
        End Property

        <Extras.NotMapped>
        Public ReadOnly Property Initials() As String
            Get
                ' Takes one character from the first and last names but the whole MiddleInit,
                ' joined by spaces: "Ann", "Q", "Lee" gives "A Q L".
                If String.IsNullOrEmpty(_middleInit) = True Then
                    ' Left gives an empty initial for an empty name, as on the instance Load
                    ' returns when no row matches.
                    Return Left(_firstName, 1) & " " & Left(_lastName, 1)
                Else
                    Return Left(_firstName, 1) & " " & _middleInit & " " & Left(_lastName, 1)
                End If
            End Get
        End Property

        <Extras.NotMapped>
        Public ReadOnly Property Age() As String
            Get
                ' Recomputed against today's date on each read, in the short years-and-months form
                ' such as "5 Yr - 3 Mo"; a DOB of 1/1/1900 yields "Unknown".
                Return AgeOfPerson(DOB, Date.Today, Support.AgeTypeDisplay.Short, False)
            End Get
        End Property

#End Region

#Region "Shared Methods - Standard Validation and Formatting"

        ''' <summary>
        ''' Load a Person User
        ''' </summary>
        ''' <param name="personID">PersonID to load</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Load(ByVal personID As Integer) As Person
            ' Assigning PrimaryKey goes through PersonId, which clears the new flag before Load
            ' runs; for id 0 the value does not change, so the flag is left as it was.
            Dim user As New Person
            user.PrimaryKey = personID
            user.Load()

            Return user
        End Function

        ''' <summary>
        ''' Load a PersonUser
        ''' </summary>
        ''' <param name="personId">PersonID to load</param>
        ''' <param name="loadAllCollections">Not used</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Load(ByVal personId As Integer, ByVal loadAllCollections As Boolean) As Person
            ' Passes the one flag as both the address flag and the phone-number flag of the
            ' three-argument overload.
            Return Load(personId, loadAllCollections, loadAllCollections)
        End Function

        ''' <summary>
        ''' Load a Person User
        ''' </summary>
        ''' <param name="personId">personId to load</param>
        ''' <param name="loadAddresses">Not used</param>
        ''' <param name="loadPhoneNumbers">Not used</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Load(ByVal personId As Integer, ByVal loadAddresses As Boolean, ByVal loadPhoneNumbers As Boolean) As Person
            Dim user As New Person
            ' Sets PersonId directly, with the same new-flag effect as PrimaryKey in the
            ' one-argument overload.
            user.PersonId = personId
            user.Load()

            Return user
        End Function

#End Region

#Region "Shared Methods - Age"

        ''' <summary>
        ''' Gets Age in months
        ''' </summary>
        ''' <param name="birthDate">The birthdate</param>
        ''' <param name="keyDate">The keydate (example referalDate in referal or keydate between school year start/end)</param>
        ''' <returns>
        ''' Return -1 if birthdate or keydate is "default" date
        ''' </returns>
        ''' <remarks></remarks>
        Public Shared Function AgeInMonths(ByVal birthDate As Date, ByVal keyDate As Date) As Long
            ' Starts at -1, which is returned unchanged when either date equals 1/1/1900 or
            ' 12/31/2070; AgeOfPerson treats any negative count as no age.
            Dim months As Long = -1

            'Handle default date values and other error possibilities
            If birthDate <> #1/1/1900# AndAlso birthDate <> #12/31/2070# AndAlso
               keyDate <> #1/1/1900# AndAlso keyDate <> #12/31/2070# Then
                'Calculate months between
                months = DateDiff(DateInterval.Month, birthDate, keyDate)

                ' DateDiff counts month boundaries crossed, not whole months, so one month is
                ' taken back when the key day falls before the birth day: born on the 31st with a
                ' key date on the 1st of the next month gives DateDiff 1, reduced to 0. A key date
                ' before the birth date gives a negative count, which is left as is.
                If months > 0 AndAlso keyDate.Day < birthDate.Day Then
                    months -= 1
                End If
            End If

            Return months
        End Function

        ''' <summary>
        ''' Produces display text from a birth date and a key date, either as months only or as
        ''' years and months, with "Unknown" for rejected dates or a negative count and "Unknown?"
        ''' when an exception occurs.
        ''' </summary>
        Public Shared Function AgeOfPerson(ByVal birthDate As Date, ByVal keyDate As Date, ByVal ageType As Support.AgeTypeDisplay, ByVal showAgeInMonths As Boolean) As String

            Try
                Dim monthCount As Long
                Dim ageText As String = String.Empty

#Region "Validate - Make sure the dates are valid"
                'If keydate and birthdate are valid dates, keep going:
                If keyDate <> Date.MinValue AndAlso
                  keyDate <> Date.MaxValue AndAlso
                  birthDate > Date.MinValue AndAlso
                  birthDate < Date.MaxValue AndAlso
                  birthDate <> #1/1/1900# Then
#End Region

#Region "Get the Months - Returns -1 if error or birthdate and keydate are default values"
                    ' AgeInMonths repeats the 1/1/1900 check and also rejects 12/31/2070 on either
                    ' date, returning -1.
                    monthCount = AgeInMonths(birthDate, keyDate)

                    'Make sure monthCount is not equal to -1:
                    If monthCount >= 0 Then

#End Region

#Region "Calculate Months/Years and Put Together the Text"

                        ' Full words are the default: only the Short display switches to
                        ' abbreviations and only the Long display switches to singular words, so
                        ' any other ageType value keeps plural full words.
                        Dim yearsText As String = "Years"
                        Dim monthsText As String = "Months"

                        'Set the abbreviated text if necessary:
                        If ageType = Support.AgeTypeDisplay.Short Then
                            yearsText = "Yr"
                            monthsText = "Mo"
                        End If

                        If showAgeInMonths = True Then 'Show age in months:
                            'Handle singular case
                            If monthCount = 1 AndAlso ageType = Support.AgeTypeDisplay.Long Then
                                monthsText = "Month"
                            End If
                            ' For example, 27 months gives "27 Months" in Long or "27 Mo" in
                            ' Short; the ##0 pattern still prints 0 for a zero count.
                            ageText = String.Format("{0:##0} {1}", monthCount, monthsText)
                        Else 'Show age in years and months:
                            'Calculate Years
                            Dim ageYears As Long = monthCount \ 12
                            ' Integer division splits the count: 27 months gives 2 years and 27 -
                            ' 24 = 3 remaining months.
                            Dim remainingMonths As Long = monthCount - ((monthCount \ 12) * 12)

                            'Handle singular case
                            If ageType = Support.AgeTypeDisplay.Long AndAlso
                          ageYears = 1 Then
                                yearsText = "Year"
                            End If

                            'Handle singular case
                            If ageType = Support.AgeTypeDisplay.Long AndAlso
                          remainingMonths = 1 Then
                                monthsText = "Month"
                            End If

                            ' 27 months in Long form gives "2 Years - 3 Months", 13 months gives
                            ' "1 Year - 1 Month", and Short gives "2 Yr - 3 Mo".
                            ageText = String.Format("{0:##0} {1} - {2:#0} {3}", ageYears, yearsText, remainingMonths, monthsText)
                        End If

                    End If

#End Region

                End If

                'Error:
                If String.IsNullOrEmpty(ageText) Then
                    ' ageText stays empty when a date is rejected or the month count is negative,
                    ' so both cases show "Unknown".
                    ageText = "Unknown"
                End If

                Return ageText

            Catch ex As Exception
                ' The separate "Unknown?" text tells a thrown exception apart from rejected input.
                Return "Unknown?"

            End Try

        End Function

#End Region

#Region "DB Related [Insert, Update, Delete, Restore Orig Values]"

        Protected Overrides Sub InternalDelete(existingTransaction As SqlClient.SqlTransaction)
            ' Writes are not supported for this type: Delete, Insert and Update all throw.
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            ' Reads through the G_Person_Read stored procedure with the current PersonId, so the
            ' id must be set before the read.
            Using dal As New DataAccessLayer.SqlDataAccessLayer
                dal.CreateConnection(DataAccessLayer.DatabaseHelper.GetConnectionString)

                dal.Query = "G_Person_Read"
                dal.AddParameter("@PersonID", Me.PersonId)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' Fields change only when exactly one row comes back; zero or several rows
                    ' leave every value as it was.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        ' Values go through the property setters, so names are trimmed, dates
                        ' before 1/1/1900 are clamped, and each change raises notifications.
                        Me.FirstName = DirectCast(dt.Rows(0)("FirstName"), String)
                        Me.MiddleInit = DirectCast(dt.Rows(0)("MiddleInit"), String)
                        Me.LastName = DirectCast(dt.Rows(0)("LastName"), String)
                        Me.DOB = DirectCast(dt.Rows(0)("DOB"), Date)
                        Me.Gender = DirectCast(dt.Rows(0)("Gender"), String)
                        Me.Email = DirectCast(dt.Rows(0)("Email"), String)
                        ' Only PhotoData is checked for DBNull, and a null photo leaves any
                        ' existing bytes in place; the other columns are cast directly and must
                        ' hold values of the cast types.
                        If dt.Rows(0).IsNull("PhotoData") = False Then
                            Me.PhotoData = CType(dt.Rows(0)("PhotoData"), Byte())
                        End If
                        Me.PhotoDate = DirectCast(dt.Rows(0)("PhotoDate"), Date)
                        Me.Comment = DirectCast(dt.Rows(0)("Comment"), String)
                        Me.IdentificationNumber = DirectCast(dt.Rows(0)("IdentificationNumber"), String)
                    End If

                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(obj As Object)
            ' Nothing is ignored, while an object of any other type throws InvalidCastException.
            If obj Is Nothing Then Exit Sub

            If Not TypeOf obj Is Person Then Throw New InvalidCastException

            Dim source As Person = CType(obj, Person)
            ' Copies backing fields directly and bypasses the setters, so there is no trimming,
            ' clamping, notification or new-flag change, and the photo array reference is shared
            ' with the source.
            Me._personId = source._personId
            Me._firstName = source._firstName
            Me._middleInit = source._middleInit
            Me._lastName = source._lastName
            Me._dob = source._dob
            Me._gender = source._gender
            Me._email = source._email
            Me._photoData = source._photoData
            Me._photoDate = source._photoDate
            Me._comment = source._comment
            Me._identificationNumber = source._identificationNumber
        End Sub

#End Region

#Region "Equality Methods - Override Object.Equals()"

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            ' An object of another type is not equal.
            If Not TypeOf obj Is Person Then
                Return False
            End If

            Dim comp As Person = CType(obj, Person)

            ' Compares every stored value; the photo goes through CompareByteArrays instead of the
            ' reference comparison used in the PhotoData setter.
            Return _
              PersonId = comp.PersonId AndAlso
              FirstName = comp.FirstName AndAlso
              MiddleInit = comp.MiddleInit AndAlso
              LastName = comp.LastName AndAlso
              DOB = comp.DOB AndAlso
              Gender = comp.Gender AndAlso
              Email = comp.Email AndAlso
              DataAccessLayer.DatabaseHelper.CompareByteArrays(PhotoData, comp.PhotoData) AndAlso
              PhotoDate = comp.PhotoDate AndAlso
              Comment = comp.Comment AndAlso
              IdentificationNumber = comp.IdentificationNumber

        End Function

#End Region

    End Class

End Namespace
