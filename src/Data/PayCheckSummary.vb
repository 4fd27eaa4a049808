#Region " Imports "

Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
#End Region


Namespace Data


   ''' <summary>
   ''' The PayCheckSummary data type.
   ''' </summary>
   Public NotInheritable Class PayCheckSummary
      Inherits EditableDataType

#Region " member variables "

      ''' <summary>
      ''' Read-only paycheck summary. It is filled by InternalRead, keyed on PayCheckSummaryId, and
      ''' every insert, update or delete path throws NotSupportedException.
      ''' </summary>
      Private _payCheckSummaryId As Integer
      Private _employeeSchoolId As Integer
      ''' <summary>
      ''' These defaults stay until a single row is read. The user ids and the check number hold -1
      ''' and every date holds 1900-01-01. A read that finds zero rows or several rows leaves them
      ''' in place.
      ''' </summary>
      Private _zalneVelUserId As Integer = -1
      Private _schoolID As Integer
      Private _printDate As Date = New Date(1900, 1, 1)
      Private _payPeriodStartDate As Date = New Date(1900, 1, 1)
      Private _payPeriodEndDate As Date = New Date(1900, 1, 1)
      Private _postDate As Date = New Date(1900, 1, 1)
      Private _checkNumber As Integer = -1
      Private _advance As Decimal
      Private _advanceRepay As Decimal
      Private _checkAmount As Decimal
      Private _gLAccountId As Integer
      Private _voidDate As Date = New Date(1900, 1, 1)
      Private _voidZalnevelUserID As Integer = -1
      Private _isReconciled As Boolean

      'these fields exist for LargescaleEdit
      Private _comment As String = ""
      ''' <summary>
      ''' Both comment fields start as empty strings because their setters call Equals on the
      ''' incoming value. Assigning Nothing to Comment or VoidComment throws NullReferenceException.
      ''' </summary>
      Private _voidComment As String = ""

      Private _paycheckWithholdingCollection As New PayCheckWithholdingCollection
      Private _paycheckGrossPayCollection As New PayCheckGrossPayCollection
      Private _miscExpensesCollection As New MiscExpensesCollection
      ''' <summary>
      ''' Credits are held in the same collection type as the withholdings.
      ''' </summary>
      Private _paycheckCreditsCollection As New PayCheckWithholdingCollection

#End Region


#Region " overrides "

      ''' <summary>
      ''' Gets or sets the primary key of the paycheck.
      ''' </summary>
      Public Overrides Property PrimaryKey As Integer
         Get
            ' The key is routed through the PayCheckSummaryId property, so a changed key also
            ' raises PropertyChanged and clears the new flag.
            Return Me.PayCheckSummaryId
         End Get
         Set(value As Integer)
            Me.PayCheckSummaryId = value
         End Set
      End Property

#End Region

#Region " constructors "

#End Region

#Region " Properties "

      ''' <summary>
      ''' PayCheck Id
      ''' </summary>
      Public Property PayCheckSummaryId() As Integer
         Get
            Return _payCheckSummaryId
         End Get
         Set(ByVal value As Integer)
            ' The new flag is cleared only when the id actually changes. Assigning 0 to a fresh
            ' instance, whose field is already 0, leaves it marked new.
            If Not value.Equals(_payCheckSummaryId) Then

               _payCheckSummaryId = value
               NotifyPropertyChanged("PayCheckSummaryId")
               'Set the flag to show that this paycheck is not new
               SetNewFlag(False)
            End If
         End Set
      End Property

      ''' <summary>
      ''' Comment
      ''' </summary>
      Public Property Comment() As String
         Get
            Return _comment
         End Get
         Set(ByVal value As String)
            If Not value.Equals(_comment) Then
               _comment = value
               NotifyPropertyChanged("Comment")
            End If
         End Set
      End Property


      ''' <summary>
      ''' EmployeeSchool Id
      ''' </summary>
      Public Property EmployeeSchoolId() As Integer
         Get
            Return _employeeSchoolId
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_employeeSchoolId) Then
               _employeeSchoolId = value
               NotifyPropertyChanged("EmployeeSchoolId")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Print Date
      ''' </summary>
      Public Property PrintDate() As Date
         Get
            Return _printDate
         End Get
         Set(ByVal value As Date)
            If Not value.Equals(_printDate) Then
               _printDate = value
               NotifyPropertyChanged("PrintDate")
            End If
         End Set
      End Property

      ''' <summary>
      ''' ZALNEVEL UserID
      ''' </summary>
      Public Property ZalneVelUserId() As Integer
         Get
            Return _zalneVelUserId
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(ZalneVelUserId) Then
               _zalneVelUserId = value
               NotifyPropertyChanged("ZalneVelUserId")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Start Date
      ''' </summary>
      Public Property PayPeriodStartDate() As Date
         Get
            Return _payPeriodStartDate
         End Get
         Set(ByVal value As Date)
            If Not value.Equals(_payPeriodStartDate) Then
               _payPeriodStartDate = value
               NotifyPropertyChanged("PayPeriodStartDate")
            End If
         End Set
      End Property

      ''' <summary>
      ''' End Date
      ''' </summary>
      Public Property PayPeriodEndDate() As Date
         Get
            Return _payPeriodEndDate
         End Get
         Set(ByVal value As Date)
            If Not value.Equals(_payPeriodEndDate) Then
               _payPeriodEndDate = value
               NotifyPropertyChanged("PayPeriodEndDate")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Post Date
      ''' </summary>
      Public Property PostDate() As Date
         Get
            Return _postDate
         End Get
         Set(ByVal value As Date)
            If Not value.Equals(_postDate) Then
               _postDate = value
               NotifyPropertyChanged("PostDate")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Check Number
      ''' </summary>
      Public Property CheckNumber() As Integer
         Get
            Return _checkNumber
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_checkNumber) Then
               _checkNumber = value
               NotifyPropertyChanged("CheckNumber")
            End If
         End Set
      End Property

      ''' <summary>
      ''' advance 
      ''' </summary>
      Public Property Advance() As Decimal
         Get
            Return _advance
         End Get
         Set(ByVal value As Decimal)
            If Not value.Equals(_advance) Then
               _advance = value
               NotifyPropertyChanged("Advance")
            End If
         End Set
      End Property

      ''' <summary>
      ''' advance repay
      ''' </summary>
      Public Property AdvanceRepay() As Decimal
         Get
            Return _advanceRepay
         End Get
         Set(ByVal value As Decimal)
            If Not value.Equals(_advanceRepay) Then
               _advanceRepay = value
               NotifyPropertyChanged("AdvanceRepay")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Check Amount
      ''' </summary>
      Public Property CheckAmount() As Decimal
         Get
            Return _checkAmount
         End Get
         Set(ByVal value As Decimal)
            If Not value.Equals(_checkAmount) Then
               _checkAmount = value
               NotifyPropertyChanged("CheckAmount")
            End If
         End Set
      End Property

      ''' <summary>
      ''' GL Account ID
      ''' </summary>
      Public Property GLAccountId() As Integer
         Get
            Return _gLAccountId
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_gLAccountId) Then
               _gLAccountId = value
               NotifyPropertyChanged("GLAccountId")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Is Reconciled or not
      ''' </summary>
      Public Property IsReconciled() As Boolean
         Get
            Return _isReconciled
         End Get
         Set(ByVal value As Boolean)
            If Not value.Equals(_isReconciled) Then
               _isReconciled = value
               NotifyPropertyChanged("IsReconciled")
            End If
         End Set
      End Property


      ''' <summary>
      ''' PayCheckWithholding  collection
      ''' </summary>
      Public Property PaycheckCreditsCollection() As PayCheckWithholdingCollection
         Get
            Return _paycheckCreditsCollection
         End Get
         Set(ByVal value As PayCheckWithholdingCollection)
            ' The collection setters have no equality check, so they notify on every assignment,
            ' even when the same instance is assigned again.
            _paycheckCreditsCollection = value
            NotifyPropertyChanged("PaycheckCreditsCollection")
         End Set
      End Property

      ''' <summary>
      ''' PayCheckWithholding  collection
      ''' </summary>
      Public Property PaycheckWithholdingCollection() As PayCheckWithholdingCollection
         Get
            Return _paycheckWithholdingCollection
         End Get
         Set(ByVal value As PayCheckWithholdingCollection)
            _paycheckWithholdingCollection = value
            NotifyPropertyChanged("PaycheckWithholdingCollection")
         End Set
      End Property

      Public Property PaycheckGrossPayCollection As PayCheckGrossPayCollection
         Get
            Return _paycheckGrossPayCollection
         End Get
         Set(value As PayCheckGrossPayCollection)
            _paycheckGrossPayCollection = value
            NotifyPropertyChanged("PaycheckGrossPayCollection")
         End Set
      End Property
      Public Property MiscExpensesCollection As MiscExpensesCollection
         Get
            Return _miscExpensesCollection
         End Get
         Set(value As MiscExpensesCollection)
            _miscExpensesCollection = value
            NotifyPropertyChanged("MiscExpensesCollection")
         End Set
      End Property

      Public Property SchoolID() As Integer
         Get
            Return _schoolID
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_schoolID) Then
               _schoolID = value
               NotifyPropertyChanged("SchoolID")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Void  Comment
      ''' </summary>
      Public Property VoidComment() As String
         Get
            Return _voidComment
         End Get
         Set(ByVal value As String)
            If Not value.Equals(_voidComment) Then
               _voidComment = value
               NotifyPropertyChanged("VoidComment")
            End If
         End Set
      End Property

      ''' <summary>
      ''' VoidDate
      ''' </summary>
      Public Property VoidDate() As Date
         Get
            Return _voidDate
         End Get
         Set(ByVal value As Date)
            If Not value.Equals(_voidDate) Then
               _voidDate = value
               NotifyPropertyChanged("VoidDate")
            End If
            _voidDate = value
         End Set
      End Property
      ''' <summary>
      ''' VoidZalnevelUserID
      ''' </summary>
      Public Property VoidZalnevelUserID() As Integer
         Get
            Return _voidZalnevelUserID
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_voidZalnevelUserID) Then
               _voidZalnevelUserID = value
               NotifyPropertyChanged("VoidZalnevelUserID")
            End If
         End Set
      End Property


#End Region

#Region " DataType implementation "

      ''' <summary>
      ''' Deletes the PayCheck from the database.
      ''' </summary>
      ''' <param name="existingTransaction">An existing transaction if there needs to be more deletes as well (employee deletes need to do a lot of extra deleting).</param>
      Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         ' This type can only be read. Any save or delete through the base class ends in
         ' NotSupportedException.
         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Inserts or updates the PayCheck in the database.
      ''' </summary>
      Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)


         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Populates the PayCheck record information for its Id.
      ''' </summary>
      Protected Overrides Sub InternalRead()

         Using dataAccessLayer As New SqlDataAccessLayer

            dataAccessLayer.CreateConnection(DatabaseHelper.GetConnectionString)
            dataAccessLayer.Query = "PR_PayCheckSummary_Read"
            ' PayCheckSummaryId must be set before reading. With the default 0 the procedure is
            ' simply asked for id 0.
            dataAccessLayer.AddParameter("@PayCheckSummaryID", Me.PayCheckSummaryId)

            Using table As DataTable = dataAccessLayer.ExecuteDataTable
               ' Only exactly one row populates the record. No table, no row or several rows leave
               ' every property and collection as it was, and no events fire.
               If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
                  ' Values pass through the property setters, so each column that differs from the
                  ' current value raises PropertyChanged. CType on a DBNull column throws
                  ' InvalidCastException, so every column read here must come back non-null.
                  Me.EmployeeSchoolId = CType(table.Rows(0)("EmployeeSchoolID"), Integer)
                  Me.ZalneVelUserId = CType(table.Rows(0)("ZalneVelUserID"), Integer)
                  Me.PrintDate = CType(table.Rows(0)("PrintDate"), Date)
                  Me.PayPeriodStartDate = CType(table.Rows(0)("PayPeriodStartDate"), Date)
                  Me.PayPeriodEndDate = CType(table.Rows(0)("PayPeriodEndDate"), Date)
                  Me.PostDate = CType(table.Rows(0)("PostDate"), Date)
                  Me.CheckNumber = CType(table.Rows(0)("CheckNumber"), Integer)
                  Me.Advance = CType(table.Rows(0)("Advance"), Decimal)
                  Me.AdvanceRepay = CType(table.Rows(0)("AdvanceRepay"), Decimal)
                  Me.CheckAmount = CType(table.Rows(0)("CheckAmount"), Decimal)
                  Me.GLAccountId = CType(table.Rows(0)("GLAccountID"), Integer)
                  Me.VoidDate = CType(table.Rows(0)("VoidDate"), Date)
                  Me.VoidZalnevelUserID = CType(table.Rows(0)("VoidZalnevelUserID"), Integer)
                  Me.IsReconciled = CType(table.Rows(0)("IsReconciled"), Boolean)
                  Me.Comment = CType(table.Rows(0)("Comment"), String)
                  Me.VoidComment = CType(table.Rows(0)("VoidComment"), String)

                  ' The four collections load only after the summary row has been found. Each one
                  ' makes its own query keyed by the same id and replaces the previous collection
                  ' instance.
                  Me.PaycheckGrossPayCollection = PayCheckGrossPayCollection.LoadByPayCheckSummaryId(Me.PayCheckSummaryId)
                  Me.PaycheckWithholdingCollection = PayCheckWithholdingCollection.LoadByPayCheckSummaryId(Me.PayCheckSummaryId)
                  Me.PaycheckCreditsCollection = PayCheckWithholdingCollection.LoadByPayCheckSummaryId(Me.PayCheckSummaryId)
                  Me.MiscExpensesCollection = MiscExpensesCollection.LoadByPayCheckSummaryID(Me.PayCheckSummaryId)

               End If
            End Using
         End Using

      End Sub


      ''' <summary>
      ''' Does the actual updating of the insert or update methods.
      ''' </summary>
      ''' <param name="existingTransaction">The existing transaction if there needs to be more than one action with this method (as in Employee).</param>
      Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)


         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Will set the class properties after a user cancels any edits.
      ''' </summary>
      ''' <param name="obj">An object for casting purposes (the datatype) that holds the original values from the database before it was edited.</param>
      ''' <remarks>This should only really be needed for cases where editing could be canceled without closing the container (PDF).</remarks>
      Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)

         'set the member variables back to their original interpretations
         If obj IsNot Nothing Then
            'nothing to do here but it is here if I need it later for adding
         End If

         Return

      End Sub


      ''' <summary>
      ''' Tests to see if the instances of PayCheck passed in is the same as this one.  This checks values.
      ''' </summary>
      ''' <param name="obj"></param>
      ''' <returns>True if the two PayCheck instances are equal to each other.</returns>
      ''' <remarks>This tests the values first.  If they are equal, then the calculated values are tested while ignoring the IsNew flags.</remarks>
      Public Overrides Function Equals(ByVal obj As Object) As Boolean

         If obj Is Nothing Then
            Return False

         ElseIf TypeOf obj Is PayCheckSummary Then
            Dim paycheck As PayCheckSummary = DirectCast(obj, PayCheckSummary)

            ' Equality covers the ids, dates, amounts, check number, void fields and the
            ' reconciled flag. Comment, VoidComment, SchoolID and the four collections are not
            ' compared, so summaries with different line items can still be equal. Decimal.Compare
            ' ignores scale: 100.5 equals 100.50.
            Return Me.PayCheckSummaryId = paycheck.PayCheckSummaryId AndAlso
            Me.EmployeeSchoolId = paycheck.EmployeeSchoolId AndAlso
            Me.ZalneVelUserId = paycheck.ZalneVelUserId AndAlso
            Date.Compare(Me.PrintDate, paycheck.PrintDate) = 0 AndAlso
            Date.Compare(Me.PayPeriodStartDate, paycheck.PayPeriodStartDate) = 0 AndAlso
            Date.Compare(Me.PayPeriodEndDate, paycheck.PayPeriodEndDate) = 0 AndAlso
            Date.Compare(Me.PostDate, paycheck.PostDate) = 0 AndAlso
            Me.CheckNumber = paycheck.CheckNumber AndAlso
            Decimal.Compare(Me.Advance, paycheck.Advance) = 0 AndAlso
            Decimal.Compare(Me.AdvanceRepay, paycheck.AdvanceRepay) = 0 AndAlso
            Decimal.Compare(Me.CheckAmount, paycheck.CheckAmount) = 0 AndAlso
            Me.GLAccountId = paycheck.GLAccountId AndAlso
            Date.Compare(Me.VoidDate, paycheck._voidDate) = 0 AndAlso
            Me.VoidZalnevelUserID = paycheck._voidZalnevelUserID AndAlso
            Me.IsReconciled = paycheck.IsReconciled

         Else

            ' A non-null object of any other type compares unequal.
            Return False

         End If

      End Function


#End Region

   End Class


End Namespace
