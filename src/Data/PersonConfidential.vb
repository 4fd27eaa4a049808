' Holds one person's Social Security number in two forms, a masked text that shows only the last
' four digits and an encrypted byte array of the full value, both tied to the person's id. The SSN
' setter checks the ###-##-#### format and encrypts through EncryptionHelper with the current
' PersonId, and GetFullSSN decrypts with the id present at that time, so PersonId must be set
' before SSN and left unchanged afterward. Records are read through the G_PersonConfidential_Read
' stored procedure, and insert, update and delete throw NotSupportedException.
Imports System.Text
Imports PayrollDirectDeposit.Support.Base
Imports PayrollDirectDeposit.DataAccessLayer

Namespace Data

    Public NotInheritable Class PersonConfidential
        Inherits EditableDataType

#Region "Constructors"

        ''' <summary>
        ''' Default Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Negative ids throw and zero is accepted; the id goes straight to the field without
        ''' notification, before any SSN is set.
        ''' </summary>
        Public Sub New(ByVal personId As Integer)
            If personId < 0 Then
                Throw New ArgumentOutOfRangeException("personId")
            End If

            _personId = personId
        End Sub

#End Region

#Region "Private Fields"

        Private _personId As Integer = 0

        ''' <summary>
        ''' Masked text, the fixed "###-##-" prefix plus the last four digits, filled either by the
        ''' SSN setter or from the first column of the read.
        ''' </summary>
        Private _visibleSSN As String = String.Empty

        ''' <summary>
        ''' Nothing until a set or a read; clearing the SSN stores an empty array, and Load and
        ''' GetFullSSN treat Nothing and empty alike as no SSN.
        ''' </summary>
        Private _encryptedSSN As Byte() = Nothing

#End Region

#Region "Public Properties"

        Public Overrides Property PrimaryKey As Integer
            Get
                Return PersonId
            End Get
            Set(value As Integer)
                PersonId = value
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                If value.Equals(_personId) = False Then
                    _personId = value
                    Me.NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Public Property SSN() As String
            Get
                Return _visibleSSN
            End Get
            Set(ByVal value As String)
                ' Null or empty clears both forms rather than throwing.
                If String.IsNullOrEmpty(value) = True Then
                    _encryptedSSN = New Byte() {}
                    _visibleSSN = String.Empty
                Else
                    'Check length and format
                    If value.Length <> 11 OrElse Not value Like "###-##-####" Then
                        ' Like matches each # against one digit, so only three, two and four
                        ' digits separated by dashes, 11 characters in all, get past this point.
                        Throw New ArgumentOutOfRangeException("Value", "SSN format is invalid, needs to be ###-##-####")
                    End If

                    'Remove special characters, check for validity (needs to be 9 digits)
                    Dim numericSSN As String = value.Replace("-", String.Empty)
                    If numericSSN.Length <> 9 OrElse IsNumeric(numericSSN) = False Then
                        Throw New ArgumentOutOfRangeException("Value", "SSN format is invalid, needs to be ###-##-####")
                    End If
                    ' The undashed copy serves only the check and is cleared afterward.
                    numericSSN = String.Empty

                    'Encrypt Full SSN, store visible portion
                    _encryptedSSN = EncryptionHelper.Encrypt(Encoding.ASCII.GetBytes(value), _personId)
                    ' The encrypted bytes are the ASCII of the dashed form, passed to Encrypt with
                    ' _personId as it stands now, and the visible form keeps only the last four
                    ' characters after the fixed mask.
                    _visibleSSN = "###-##-" & value.Substring(value.Length - 4)

                End If

                ' Raised on every assignment, including one that repeats the current value or
                ' clears an already empty SSN.
                Me.NotifyPropertyChanged("SSN")
            End Set
        End Property

#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Get a PersonConfidential
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function Load(ByVal personId As Integer) As PersonConfidential
            Dim piConfidential As PersonConfidential

            ' The constructor rejects a negative id before any read happens.
            Dim confidential As New PersonConfidential(personId)
            confidential.Load()

            'Make sure we can fake-out the Not Found scenario without throwing
            '   and exception
            If confidential._encryptedSSN Is Nothing OrElse confidential._encryptedSSN.Length = 0 Then
                ' When no encrypted bytes were read, a fresh instance carrying only the id
                ' replaces the loaded one, so a missing record returns an empty SSN instead of
                ' throwing, and any masked text read without bytes is dropped.
                piConfidential = New PersonConfidential
                piConfidential.PersonId = personId
            Else
                piConfidential = confidential
            End If

            Return piConfidential
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Get the full decrypted SSN
        ''' </summary>
        Public Function GetFullSSN() As String
            ' Returns an empty string when no SSN is stored; otherwise Decrypt receives the
            ' current _personId, which must match the id used when the value was encrypted.
            If _encryptedSSN Is Nothing OrElse _encryptedSSN.Length = 0 Then
                Return ""
            Else
                Return EncryptionHelper.Decrypt(_encryptedSSN, _personId)
            End If
        End Function

#End Region

#Region "DB Related [Insert, Update, Delete, Restore Orig Values]"

        Protected Overrides Sub InternalDelete(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.GetConnectionString)

                dal.Query = "G_PersonConfidential_Read"
                dal.AddParameter("@PersonID", Me.PersonId)
                ' Only the first row is read: column 0 is the masked text and column 1 the
                ' encrypted bytes, written straight to the fields with no notification.
                Using dr As SqlClient.SqlDataReader = dal.ExecuteReader
                    If dr IsNot Nothing AndAlso dr.Read = True Then
                        _visibleSSN = dr.GetString(0)
                        _encryptedSSN = DatabaseHelper.ReadBytes(dr, 1)
                    End If
                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Restoring original values changes none of the fields of this type.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(obj As Object)
        End Sub

#End Region

#Region "Equality Methods - Override Object.Equals()"

        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            If Not TypeOf obj Is PersonConfidential Then
                Return False
            End If

            Dim comp As PersonConfidential = CType(obj, PersonConfidential)
            ' Compares the id, the masked text and the encrypted bytes without decrypting
            ' anything.
            Return _
                PersonId = comp.PersonId AndAlso
                _visibleSSN = comp._visibleSSN AndAlso
                DatabaseHelper.CompareByteArrays(_encryptedSSN, comp._encryptedSSN)
        End Function

#End Region


    End Class

End Namespace
