' Loads every work area from a stored procedure into a typed collection, one item per row, with
' school, department, active flag and sort order cast straight from the columns. No row is
' filtered out.
Imports PayrollDirectDeposit.DataAccessLayer
Namespace Data.Collections
Public NotInheritable Class WorkAreaCollection
    Inherits Support.Base.Generics.EditableCollection(Of WorkArea)

    Public Shared Function LoadAll() As WorkAreaCollection
        Dim retVal As New WorkAreaCollection
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
            sql.Query = "G_WorkArea_GetAll"
            Using dt As DataTable = sql.ExecuteDataTable()
                ' A Nothing table gives an empty collection instead of an exception; Using accepts
                ' a Nothing resource and simply skips disposal.
                If dt IsNot Nothing Then
                    Dim wa As WorkArea
                    For i As Integer = 0 To dt.Rows.Count - 1
                        wa = New WorkArea
                        wa.WorkAreaId = DirectCast(dt.Rows.Item(i)("WorkAreaId"), Integer)
                        wa.SchoolId = DirectCast(dt.Rows.Item(i)("SchoolId"), Integer)
                        wa.WorkAreaName = DirectCast(dt.Rows.Item(i)("WorkAreaName"), String)
                        wa.DepartmentId = DirectCast(dt.Rows.Item(i)("DepartmentID"), Integer)
                        wa.IsActive = DirectCast(dt.Rows.Item(i)("isActive"), Boolean)
                        wa.SortOrder = DirectCast(dt.Rows.Item(i)("SortOrder"), Integer)
                        retVal.Add(wa)
                    Next
                End If
            End Using
        End Using
        Return retVal
    End Function

End Class
End Namespace
