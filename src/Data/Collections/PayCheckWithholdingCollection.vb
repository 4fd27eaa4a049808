' Builds the withholding lines of one pay check summary from a stored procedure, one item per row
' in returned order. Descriptions are trimmed and stripped of trailing hyphens before storage,
' while the group name is kept exactly as read. Every column is cast directly, so a NULL in any of
' them throws and the load stops.
Imports PayrollDirectDeposit.DataAccessLayer
Namespace Data.Collections
Public NotInheritable Class PayCheckWithholdingCollection
    Inherits Support.Base.Generics.EditableCollection(Of PayCheckWithholding)

    Public Shared Function LoadByPayCheckSummaryId(payCheckSummaryId As Integer) As PayCheckWithholdingCollection

        Dim retVal As New PayCheckWithholdingCollection
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
            sql.Query = "PR_PayCheckWithholding_LoadByPayCheckSummaryID"
            sql.AddParameter("@PayCheckSummaryId", payCheckSummaryId)
            Using dt As DataTable = sql.ExecuteDataTable()
                Dim pcw As PayCheckWithholding
                For i As Integer = 0 To dt.Rows.Count - 1
                    pcw = New PayCheckWithholding
                    ' Summary ID is taken from the argument, tying each line to the requested
                    ' summary.
                    pcw.PayCheckSummaryId = payCheckSummaryId
                    pcw.PayCheckWithholdingId = DirectCast(dt.Rows.Item(i)("PayCheckWithholdingID"), Integer)
                    pcw.WithholdingGroupId = DirectCast(dt.Rows.Item(i)("WithholdingGroupID"), Integer)
                    pcw.Amount = DirectCast(dt.Rows.Item(i)("Amount"), Decimal)
                    pcw.IsExcluded = DirectCast(dt.Rows.Item(i)("IsExcluded"), Boolean)
                    pcw.SortOrder = DirectCast(dt.Rows.Item(i)("Sortorder"), Integer)
                    pcw.Description = DirectCast(dt.Rows.Item(i)("Description"), String).Trim
                    ' TrimEnd removes every trailing hyphen, not one: "Union Dues --" becomes
                    ' "Union Dues " with the space before the hyphens left in place.
                    If pcw.Description.Trim.EndsWith("-") Then
                        pcw.Description = pcw.Description.TrimEnd("-"c)
                    End If
                    pcw.GroupName = DirectCast(dt.Rows.Item(i)("GroupName"), String)
                    retVal.Add(pcw)
                Next
            End Using
        End Using
        Return retVal
    End Function
End Class
End Namespace
