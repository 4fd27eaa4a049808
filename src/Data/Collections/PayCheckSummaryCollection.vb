' Shared lookups tied to pay check summaries: one returns a single decimal total from a stored
' procedure, the other turns a school's GL account rows into BasicItem entries. Each call opens
' and disposes its own connection, so neither depends on the other having run.
Imports PayrollDirectDeposit.DataAccessLayer
Namespace Data.Collections
Public NotInheritable Class PayCheckSummaryCollection
    Inherits Support.Base.Generics.EditableCollection(Of PayCheckSummary)


    Public Shared Function GetAdvancePaymentsDueByEmployeeSchoolID_UpToDate(employeeSchoolID As Integer, postDate As Date) As Decimal
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString, Nothing)
            sql.Query = "PR_PayCheckSummary_AdvancePaymentsDueByEmployeeSchoolID_UpToDate"
            sql.AddParameter("@EmployeeSchoolID", employeeSchoolID)
            sql.AddParameter("@PostDate", postDate)
            ' The cast succeeds only when the procedure returns a decimal value; a SQL NULL
            ' arrives as DBNull and throws InvalidCastException.
            Return DirectCast(sql.ExecuteScalar, Decimal)
        End Using
    End Function

    ''' <summary>
    ''' Entries are added in reader order; a school with no GL account rows gives an empty list.
    ''' </summary>
    Public Shared Function GetCheckBooks(ByVal schoolID As Integer) As List(Of Support.BasicItem)
        Dim checkBooks As New List(Of Support.BasicItem)
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString)
            sql.Query = "PR_PayCheckSummary_GetGLAccountIDs"
            sql.AddParameter("@SchoolID", schoolID)
            Dim bi As Support.BasicItem
            Using dr As SqlClient.SqlDataReader = sql.ExecuteReader
                While dr.Read
                    bi = New Support.BasicItem
                    bi.PrimaryKey = DirectCast(dr("GLAccountID"), Integer)
                    ' ItemID is fixed at 0, so only PrimaryKey and ItemText tell entries apart.
                    bi.ItemID = 0
                    bi.ItemText = DirectCast(dr("GLAccount"), String)
                    checkBooks.Add(bi)
                End While
            End Using
        End Using
        Return checkBooks
    End Function
End Class
End Namespace
