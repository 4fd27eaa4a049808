' Holds one MiscExpenses row (paycheck summary id, GL account id, comment and amount) and loads it
' from the database by its key. Callers set MiscExpensesId, directly or through PrimaryKey, and
' then InternalRead runs PR_MiscExpenses_Read. It copies the single returned row through the
' public setters, so change notifications fire and the comment is trimmed. The insert, update and
' delete overrides throw NotSupportedException, so reading is the only database path.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base

Namespace Data
    Public NotInheritable Class MiscExpenses
        Inherits EditableDataType

#Region " Fields "

        Private _miscExpensesId As Integer
        Private _payCheckSummaryId As Integer
        Private _gLAccountId As Integer
        Private _comment As String
        Private _amount As Decimal

#End Region

#Region " Properties "

        ''' <summary>
        ''' Maps the base class's key onto MiscExpensesId, so setting PrimaryKey goes through that
        ''' setter's change check and its SetNewFlag call.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return MiscExpensesId
            End Get

            Set(ByVal value As Integer)
                MiscExpensesId = value
            End Set
        End Property

        Public Property MiscExpensesId() As Integer
            Get
                Return _miscExpensesId
            End Get
            Set(value As Integer)
                ' SetNewFlag(False) runs only when the id actually changes. Assigning 0 to a fresh
                ' instance, whose id is already 0, raises no notification and skips the SetNewFlag
                ' call.
                If Not value.Equals(_miscExpensesId) Then _miscExpensesId = value : NotifyPropertyChanged("MiscExpensesId") : SetNewFlag(False)
            End Set
        End Property

        Public Property PayCheckSummaryId() As Integer
            Get
                Return _payCheckSummaryId
            End Get
            Set(value As Integer)
                If Not value.Equals(_payCheckSummaryId) Then _payCheckSummaryId = value : NotifyPropertyChanged("PayCheckSummaryId")
            End Set
        End Property

        Public Property GLAccountId() As Integer
            Get
                Return _gLAccountId
            End Get
            Set(value As Integer)
                If Not value.Equals(_gLAccountId) Then _gLAccountId = value : NotifyPropertyChanged("GLAccountId")
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(value As String)
                ' Nothing is rejected before trimming. The comparison uses the trimmed text, so
                ' assigning "  rent " when "rent" is stored changes nothing and raises no
                ' notification.
                If value Is Nothing Then Throw New ArgumentNullException()
                value = value.Trim()
                If Not value.Equals(_comment) Then _comment = value : NotifyPropertyChanged("Comment")
            End Set
        End Property

        Public Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(value As Decimal)
                If Not value.Equals(_amount) Then _amount = value : NotifyPropertyChanged("Amount")
            End Set
        End Property

#End Region

#Region " Methods "

        Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Only an exactly one-row result is copied. Zero or several rows leave every field as it
        ''' was, with no error, and the key itself is never reassigned.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "PR_MiscExpenses_Read"
                dal.AddParameter("@MiscExpensesID", MiscExpensesId)
                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        PayCheckSummaryId = CInt(dt.Rows(0)("PayCheckSummaryID"))
                        GLAccountId = CInt(dt.Rows(0)("GLAccountID"))
                        Comment = CStr(dt.Rows(0)("Comment"))
                        Amount = CDec(dt.Rows(0)("Amount"))
                    End If
                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub RestoreOriginalValues(obj As Object)
        End Sub

        Public Overrides Function [Equals](obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is MiscExpenses Then
                Return False
            Else
                Dim inst As MiscExpenses = DirectCast(obj, MiscExpenses)

                ' Every field takes part. Comment uses VB's = operator, which treats a Nothing
                ' string as equal to an empty one, while the numeric fields use Equals, so an
                ' Amount of 5.0 matches 5.00.
                Return MiscExpensesId.Equals(inst.MiscExpensesId) AndAlso PayCheckSummaryId.Equals(inst.PayCheckSummaryId) AndAlso
                GLAccountId.Equals(inst.GLAccountId) AndAlso
                Comment = inst.Comment AndAlso Amount.Equals(inst.Amount)
            End If
        End Function

#End Region


    End Class
End Namespace
