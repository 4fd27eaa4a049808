' Loads the gross-pay rows of one pay check summary from a stored procedure into a typed
' collection, one item per returned row and in returned order. Each column is cast directly, so a
' NULL or differently typed value raises InvalidCastException and no partial collection comes
' back. The two OP columns are read only when the database passes the FLSA version check, so a
' schema without them still loads.
Imports PayrollDirectDeposit.DataAccessLayer
Namespace Data.Collections
Public NotInheritable Class PayCheckGrossPayCollection
    Inherits Support.Base.Generics.EditableCollection(Of PayCheckGrossPay)

    ''' <summary>
    ''' Friend, so only code in this assembly builds the collection this way; when the procedure
    ''' yields no rows the result is an empty collection.
    ''' </summary>
    Friend Shared Function LoadByPayCheckSummaryId(payCheckSummaryId As Integer) As PayCheckGrossPayCollection
        Dim retVal As New PayCheckGrossPayCollection
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
            sql.Query = "PR_PayCheckGrossPay_LoadByPayCheckSummaryID"
            sql.AddParameter("@PayCheckSummaryId", payCheckSummaryId)
            Using dt As DataTable = sql.ExecuteDataTable()
                Dim pcgp As PayCheckGrossPay
                For i As Integer = 0 To dt.Rows.Count - 1
                    pcgp = New PayCheckGrossPay
                    ' The summary ID comes from the argument rather than the row, so every item is
                    ' tied to the requested summary.
                    pcgp.PayCheckSummaryId = payCheckSummaryId
                    pcgp.PayCheckGrossId = DirectCast(dt.Rows.Item(i)("PayCheckGrossID"), Integer)
                    pcgp.WorkedSchoolId = DirectCast(dt.Rows.Item(i)("WorkedSchoolID"), Integer)
                    pcgp.WorkAreaId = DirectCast(dt.Rows.Item(i)("WorkAreaID"), Integer)
                    pcgp.PayCodeId = DirectCast(dt.Rows.Item(i)("PayCodeID"), Integer)
                    pcgp.STHours = DirectCast(dt.Rows.Item(i)("STHours"), Decimal)
                    pcgp.OTHours = DirectCast(dt.Rows.Item(i)("OTHours"), Decimal)
                    pcgp.STRate = DirectCast(dt.Rows.Item(i)("STRate"), Decimal)
                    pcgp.OTRate = DirectCast(dt.Rows.Item(i)("OTRate"), Decimal)
                    pcgp.Salary = DirectCast(dt.Rows.Item(i)("Salary"), Decimal)

                    ' Without this check, reading OPHours from a schema lacking the column would
                    ' throw; when the check fails, OPHours and OPRate are left unset by this
                    ' loader.
                    If DatabaseHelper.CheckMinFlsaDatabaseVersion Then
                        pcgp.OPHours = DirectCast(dt.Rows.Item(i)("OPHours"), Decimal)
                        pcgp.OPRate = DirectCast(dt.Rows.Item(i)("OPRate"), Decimal)
                    End If

                    retVal.Add(pcgp)
                Next
            End Using
        End Using
        Return retVal
    End Function

End Class
End Namespace
