Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer

Namespace Data

  ''' <summary>
  ''' Represents an extra data item
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
Public Class ExtraData

  Public Property ExtrasDataIdPk As Integer

  Public Property ExtraID As Integer

  Public Property RecordType As Byte

  Public Property SchoolId As Integer = -1

  ''' <summary>
  ''' For record type = 1 (Employee) this value is the employeeid
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property KeyValue As String

  Public Property Data1 As String

  Public Property Data2 As String

  Public Property Delete As Boolean

#Region "Methods"

#Region "Public Shared Methods"
#End Region

#Region "Public Instance Methods"

  Public Sub Save()

    Try

      ' Delete takes precedence. With Delete set, a zero key writes nothing and any nonzero key,
      ' even a negative one, is deleted. With Delete clear, a positive key updates, zero inserts,
      ' and a negative key does nothing.
      If Delete Then

        'if the extra data id is 0 then this is a record that has been added and marked for delete as well.
        'just ignore it since why add it in the first place
        '
        If ExtrasDataIdPk <> 0 Then
          DeleteExtra()
        End If

      ElseIf ExtrasDataIdPk > 0 Then

        UpdateExtra()

      ElseIf ExtrasDataIdPk = 0 Then

        InsertExtra()

      End If

    Catch ex As Exception
      Throw
    End Try

  End Sub

#End Region

#End Region

#Region "Private Methods"

  Private Sub DeleteExtra()

    Dim access As New SqlDataAccessLayer

    Try

      access.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
      access.BeginTransaction()
      access.Query = "G_ExtrasData_DeleteRecord"
      access.AddParameter("@ExtraDataID", ExtrasDataIdPk)
      access.ExecuteNonQuery()
      access.CommitTransaction()

    Catch ex As Exception
      access.Transaction.Rollback()
      Throw
    Finally
      access.Dispose()
    End Try

  End Sub

  Private Sub UpdateExtra()

    Dim access As New SqlDataAccessLayer

    Try

      access.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
      access.BeginTransaction()
      access.Query = "G_ExtrasData_UpdateRecord"
      access.Parameters.Clear()
      access.AddParameter("@ExtraDataID", Me.ExtrasDataIdPk)
      access.AddParameter("@ExtraID", Me.ExtraID)
      access.AddParameter("@RecordType", Me.RecordType)
      access.AddParameter("@SchoolID", Me.SchoolId)
      access.AddParameter("@KeyValue", Me.KeyValue)
      access.AddParameter("@Data1", Me.Data1)
      access.AddParameter("@Data2", Me.Data2)
      access.ExecuteNonQuery()
      access.CommitTransaction()

    Catch ex As Exception
      access.Transaction.Rollback()
      Throw
    Finally
      access.Dispose()
    End Try

  End Sub

  Private Sub InsertExtra()

    Dim access As New SqlDataAccessLayer

    Try

      Using access

        access.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
        access.BeginTransaction()
        access.Query = "G_ExtrasData_Insert"
        access.Parameters.Clear()
        access.AddParameter("@ExtraID", Me.ExtraID)
        access.AddParameter("@RecordType", Me.RecordType)
        access.AddParameter("@SchoolID", Me.SchoolId)
        access.AddParameter("@KeyValue", Me.KeyValue)
        access.AddParameter("@Data1", Me.Data1)
        access.AddParameter("@Data2", Me.Data2)
        ' Store the key returned by the insert so that a later Save updates this row instead of
        ' inserting it again.
        Me.ExtrasDataIdPk = access.ExecuteScalarInt()
        access.CommitTransaction()

      End Using

    Catch ex As Exception
      access.Transaction.Rollback()
      Throw
    End Try

  End Sub

  ''' <summary>
  ''' Encryption Method
  ''' </summary>
  ''' <param name="value"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Shared Function Encrypt(ByVal value As String, ByVal key As Integer) As String

    ' In Visual Basic, = treats Nothing as equal to String.Empty, so Nothing also returns
    ' String.Empty here. Decrypt behaves the same way.
    If value = String.Empty Then Return String.Empty
    If value Is Nothing Then Throw New ArgumentNullException("value")
    If key < 0 Then Throw New ArgumentOutOfRangeException("key")

    ' The text is encrypted as UTF-8 bytes. The bytes are written as upper-case hex with the
    ' dashes removed, so {&H0A, &H1B} gives "0A1B".
    Return BitConverter.ToString(
      EncryptionHelper.Encrypt(
        System.Text.Encoding.UTF8.GetBytes(value), key)).Replace("-", "")

  End Function

  ''' <summary>
  ''' Decryption Method
  ''' 
  ''' </summary>
  ''' <param name="value"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Shared Function Decrypt(ByVal value As String, ByVal key As Integer) As String

    If value = String.Empty Then Return String.Empty
    If value Is Nothing Then Throw New ArgumentNullException("value")
    If key < 0 Then Throw New ArgumentOutOfRangeException("key")

    ' If the record is not encrypted, then just return the original value
    Dim byteArray As Byte() = StringToByteArray(value)
    ' Text that is not even-length hex yields Nothing, and ciphertext is always whole 16-byte
    ' blocks, so other text (such as a plain account number of digits) is returned unchanged.
    If byteArray IsNot Nothing AndAlso byteArray.Length Mod 16 = 0 Then
      Return EncryptionHelper.Decrypt(byteArray, key)
    Else
      Return value  ' Maybe value is not encrypted
    End If

  End Function

  Friend Shared Function StringToByteArray(ByVal hexString As String) As Byte()

    Try
      ' For example, "0A1B" gives {&H0A, &H1B}. An odd length or a non-hex pair throws inside the
      ' loop, and the catch returns Nothing.
      Dim returnBytes As Byte() = New Byte((hexString.Length - 1) \ 2) {}
      For i As Integer = 0 To hexString.Length - 1 Step 2
        returnBytes(i \ 2) = Convert.ToByte(hexString.Substring(i, 2), 16)
      Next
      Return returnBytes
    Catch
      Return Nothing
    End Try

  End Function

  Public Function CloneExtraData() As ExtraData

    Try

      ' Member-wise copy that includes the key and the Delete flag.
      Return New ExtraData With {.ExtrasDataIdPk = ExtrasDataIdPk,
                           .ExtraID = ExtraID,
                           .RecordType = RecordType,
                           .SchoolId = SchoolId,
                           .KeyValue = KeyValue,
                           .Data1 = Data1,
                           .Data2 = Data2,
                           .Delete = Delete}
    Catch ex As Exception
      Throw
    End Try

  End Function

#End Region

End Class
End Namespace
