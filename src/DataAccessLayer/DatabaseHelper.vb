Imports System.Data.SqlClient

Namespace DataAccessLayer
''' <summary>
''' Common base for the four exception types declared below, so a single Catch of this type also
''' handles each of them; every constructor just forwards to Exception.
''' </summary>
Public Class DataAccessLayerException
    Inherits Exception
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class DataAccessLayerUniqueConstraintException
    Inherits DataAccessLayerException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class DataAccessLayerLoginException
    Inherits DataAccessLayerException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class DataAccessLayerForeignKeyException
    Inherits DataAccessLayerException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class DataAccessLayerDeadLockException
    Inherits DataAccessLayerException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public NotInheritable Class DatabaseHelper
    ''' <summary>
    ''' Shared across the whole process; every helper here reads it through GetConnectionString, so
    ''' it must be assigned before any query runs or Nothing reaches CreateConnection.
    ''' </summary>
    Private Shared _DatabaseConnection As String
    Public Shared WriteOnly Property DatabaseConnection As String
        Set(ByVal value As String)
            _DatabaseConnection = value
        End Set
    End Property

    Public Shared Sub ClearConnectionPools()
        ' Empties every SqlClient connection pool, not only the pools for the stored connection
        ' string.
        SqlConnection.ClearAllPools()
    End Sub

    Public Shared Function GetDatabaseInstallmentKey() As String
        Dim result As String = ""

        ' Any exception, including a failed cast, is swallowed and the method returns the empty
        ' string it started with.
        Try
            Using dataAccessLayer As New SqlDataAccessLayer
                dataAccessLayer.CreateConnection(GetConnectionString)
                ' With every argument left at default, fn_listextendedproperty reads a property
                ' attached to the database itself rather than to a schema object.
                dataAccessLayer.Query = "SELECT value FROM fn_listextendedproperty('IKN', default, default, default, default, default, default)"
                ' If the property does not exist, ExecuteScalar yields Nothing and DirectCast
                ' passes it through, so the caller gets Nothing rather than an empty string.
                result = DirectCast(dataAccessLayer.ExecuteScalar(), String)
            End Using
        Catch ex As Exception
        End Try

        Return result

    End Function

    Public Shared Function GetDatabaseVersion() As Version
        ' Stays 0.0 when the property is missing, unreadable or unparsable, because the Catch
        ' below discards every error.
        Dim databaseVersion As New Version
        Try
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(GetConnectionString)
                dal.Query = "SELECT value FROM fn_listextendedproperty('VER', default, default, default, default, default, default)"
                Dim obj As Object = dal.ExecuteScalar
                If Not obj Is Nothing Then
                    Dim versionText As String = obj.ToString
                    If versionText.Split("."c).Length = 3 Then
                        versionText = versionText & ".0"
                    End If
                    databaseVersion = New Version(versionText)
                End If
            End Using
        Catch
        End Try
        Return databaseVersion
    End Function

    Friend Shared Function GetConnectionString() As String
        ' Returns whatever DatabaseConnection last set, or Nothing if it was never set.
        Return _DatabaseConnection
    End Function

    Friend Shared Function NullableString(ByVal value As Object) As String
        If value Is Nothing Then
            Return Nothing
        ElseIf value Is DBNull.Value Then
            Return Nothing
        Else
            ' A non-null value that is not a String raises InvalidCastException; strings come back
            ' with leading and trailing whitespace removed.
            Return DirectCast(value, String).Trim()
        End If
    End Function

    Friend Shared Function NullableDate(ByVal value As Object) As Date
        If value Is Nothing OrElse value Is DBNull.Value Then
            ' Null dates map to this fixed sentinel, so callers cannot tell a stored 1 January
            ' 1900 from a missing value.
            Return #1/1/1900#
        Else
            Return DirectCast(value, Date)
        End If
    End Function

    Friend Shared Function NullableBoolean(ByVal value As Object) As Boolean?
        If value Is Nothing Then
            Return Nothing
        ElseIf value Is DBNull.Value Then
            Return Nothing
        Else
            ' Unlike NullableDate, a null here maps to an empty Boolean? rather than a default
            ' value.
            Return DirectCast(value, Boolean)
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing if value is Nothing or DBNull.Value
    ''' </summary>
    ''' <param name="value">Object value.</param>
    Friend Shared Function NullableDecimal(ByVal value As Object) As Decimal?
        If value Is Nothing Then
            Return Nothing
        ElseIf value Is DBNull.Value Then
            Return Nothing
        Else
            Return DirectCast(value, Decimal)
        End If
    End Function

    Friend Shared Function ReadBytes(ByVal dataReader As SqlDataReader, ByVal ordinal As Integer) As Byte()
        If dataReader Is Nothing Then
            Throw New ArgumentNullException("dataReader")
        End If

        Dim data As Byte() = Nothing

        If Not dataReader.IsDBNull(ordinal) Then
            ' Calling GetBytes with a Nothing buffer returns the field's total length; for 10
            ' bytes the array gets upper bound 9, and a zero-length value yields an empty array.
            data = New Byte(CInt(dataReader.GetBytes(ordinal, 0, Nothing, 0, 0)) - 1) {}
            dataReader.GetBytes(ordinal, 0, data, 0, data.Length)
        End If

        ' Nothing means the column held NULL, which differs from an empty array.
        Return data
    End Function

    Friend Shared Function CompareByteArrays(ByVal aryA As Byte(), ByVal aryB As Byte()) As Boolean
        ' Two Nothing arrays count as equal, while exactly one Nothing counts as unequal.
        If aryA Is Nothing AndAlso aryB Is Nothing Then
            Return True
        ElseIf aryA Is Nothing OrElse aryB Is Nothing Then
            Return False
        End If

        If aryA.Length <> aryB.Length Then Return False

        ' Compares element by element and returns at the first mismatch, after the length check
        ' has ruled out arrays of different sizes.
        For i As Integer = 0 To aryA.Length - 1
            If aryA(i) <> aryB(i) Then Return False
        Next

        Return True

    End Function

    Friend Shared Function CheckMinFlsaDatabaseVersion() As Boolean
        ' Strictly greater, so equal versions return False.
        Return (SharedObjects.ZalnevelV10DatabaseVersion > SharedObjects.MinFlsaDatabaseVersion)
    End Function


End Class
End Namespace
