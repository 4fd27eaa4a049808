' Loads all pay codes from a stored procedure into a typed collection, keeping only rows whose ID
' is positive. Kept rows are filled by direct casts; other rows are dropped before their remaining
' columns are read.
Imports PayrollDirectDeposit.DataAccessLayer
Namespace Data.Collections
Public NotInheritable Class PayCodeCollection
    Inherits Support.Base.Generics.EditableCollection(Of PayCode)


    Public Shared Function Load() As PayCodeCollection
        Dim retVal As New PayCodeCollection
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
            sql.Query = "PR_PayCode_GetAll"
            Using dt As DataTable = sql.ExecuteDataTable()
                Dim pc As PayCode
                For i As Integer = 0 To dt.Rows.Count - 1
                    pc = New PayCode
                    pc.PayCodeId = DirectCast(dt.Rows.Item(i)("PayCodeId"), Integer)
                    ' Rows with ID 0 or below are skipped and their other columns never cast, so
                    ' NULLs in them cannot break the load; rows with IDs 0, 3 and 5 give a
                    ' collection of two.
                    If pc.PayCodeId > 0 Then
                        pc.GLAccountId = DirectCast(dt.Rows.Item(i)("GLAccountId"), Integer)
                        pc.PayCodeName = DirectCast(dt.Rows.Item(i)("PayCodeName"), String)
                        pc.PayOT = DirectCast(dt.Rows.Item(i)("PayOT"), Boolean)
                        pc.IsActive = DirectCast(dt.Rows.Item(i)("IsActive"), Boolean)
                        pc.SortOrder = DirectCast(dt.Rows.Item(i)("SortOrder"), Integer)
                        retVal.Add(pc)
                    End If
                Next
            End Using
        End Using
        Return retVal
    End Function

End Class
End Namespace
