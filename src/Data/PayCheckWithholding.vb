#Region " Imports "

Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
#End Region


Namespace Data


   ''' <summary>
   ''' The PayCheckWithholding data type.
   ''' </summary>
   Public NotInheritable Class PayCheckWithholding
      Inherits EditableDataType

#Region " member variables "

      ''' <summary>
      ''' A single withholding line on a paycheck, read by PayCheckWithholdingId. Saving and
      ''' deleting throw NotSupportedException.
      ''' </summary>
      Private _payCheckWithholdingId As Integer
      Private _payCheckSummaryId As Integer
      Private _withholdingGroupId As Integer
      Private _amount As Decimal = 0

      Private _isExcluded As Boolean
      Private _sortOrder As Integer
      Private _description As String = ""
      ''' <summary>
      ''' Description and GroupName change only through InternalRead or their plain setters, and
      ''' neither path raises PropertyChanged.
      ''' </summary>
      Private _groupName As String = String.Empty

#End Region


#Region " overrides "

      ''' <summary>
      ''' Gets or sets the primary key of the Pay Check Withholding.
      ''' </summary>
      Public Overrides Property PrimaryKey As Integer
         Get
            Return Me.PayCheckWithholdingId
         End Get
         Set(value As Integer)
            ' The key is routed through the PayCheckWithholdingId property, so a changed key
            ' clears the new flag.
            Me.PayCheckWithholdingId = value
         End Set
      End Property

#End Region

#Region " constructors "

#End Region

#Region " Properties "

      ''' <summary>
      ''' PayCheckWithholding Id
      ''' </summary>
      Public Property PayCheckWithholdingId() As Integer
         Get
            Return _payCheckWithholdingId
         End Get
         Set(ByVal value As Integer)
            ' The flag is cleared only on a real change. Assigning 0 to a fresh instance leaves it
            ' marked new.
            If Not value.Equals(_payCheckWithholdingId) Then

               _payCheckWithholdingId = value
               NotifyPropertyChanged("PayCheckWithholdingId")
               'Set the flag to show that this paycheck is not new
               SetNewFlag(False)
            End If
         End Set
      End Property


      ''' <summary>
      ''' PayCheckSummary Id
      ''' </summary>
      Public Property PayCheckSummaryId() As Integer
         Get
            Return _payCheckSummaryId
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_payCheckSummaryId) Then
               _payCheckSummaryId = value
               NotifyPropertyChanged("PayCheckSummaryId")
            End If
         End Set
      End Property

      ''' <summary>
      ''' WithholdingGroupId Id
      ''' </summary>
      Public Property WithholdingGroupId() As Integer
         Get
            Return _withholdingGroupId
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_withholdingGroupId) Then
               _withholdingGroupId = value
               NotifyPropertyChanged("WithholdingGroupId")
            End If
         End Set
      End Property

      ''' <summary>
      ''' amount
      ''' </summary>
      Public Property Amount() As Decimal
         Get
            Return _amount
         End Get
         Set(ByVal value As Decimal)
            If Not value.Equals(_amount) Then
               _amount = value
               NotifyPropertyChanged("Amount")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Is Excluded/not
      ''' </summary>
      Public Property IsExcluded() As Boolean
         Get
            Return _isExcluded
         End Get
         Set(ByVal value As Boolean)
            If Not value.Equals(_isExcluded) Then
               _isExcluded = value
               NotifyPropertyChanged("IsExcluded")
            End If
         End Set
      End Property


      ''' <summary>
      ''' Sort Order
      ''' </summary>
      Public Property SortOrder() As Integer
         Get
            Return _sortOrder
         End Get
         Set(ByVal value As Integer)
            If Not value.Equals(_sortOrder) Then
               _sortOrder = value
               NotifyPropertyChanged("SortOrder")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Description
      ''' </summary>
      Public Property Description() As String
         Get
            Return _description
         End Get
         Set(ByVal value As String)
            _description = value
         End Set
      End Property

      Public Property GroupName() As String
         Get
            Return _groupName
         End Get
         Set(ByVal value As String)
            _groupName = value
         End Set
      End Property

#End Region

#Region " DataType implementation "

      ''' <summary>
      ''' Deletes the paycheck Withholding from the database.
      ''' </summary>
      ''' <param name="existingTransaction">An existing transaction if there needs to be more deletes as well (employee deletes need to do a lot of extra deleting).</param>
      Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Inserts or updates the paycheck Withholding in the database.
      ''' </summary>
      Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Populates the PayCheckWithholding record information for its Id.
      ''' </summary>
      Protected Overrides Sub InternalRead()

         Using dataAccessLayer As New SqlDataAccessLayer

            dataAccessLayer.CreateConnection(DatabaseHelper.GetConnectionString)
            dataAccessLayer.Query = "PR_PayCheckWithholding_Read"
            dataAccessLayer.AddParameter("@PayCheckWithholdingID", Me.PayCheckWithholdingId)

            Using table As DataTable = dataAccessLayer.ExecuteDataTable
               ' Only a single returned row fills the record. Otherwise every value keeps its
               ' current state and no event fires.
               If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
                  Me.PayCheckSummaryId = CType(table.Rows(0)("PayCheckSummaryID"), Integer)
                  ' WithholdingGroupId is filled from the WithholdingID column.
                  Me.WithholdingGroupId = CType(table.Rows(0)("WithholdingID"), Integer)
                  Me.Amount = CType(table.Rows(0)("Amount"), Decimal)
                  Me.IsExcluded = CType(table.Rows(0)("IsExcluded"), Boolean)
                  Me.SortOrder = CType(table.Rows(0)("Sortorder"), Integer)
                  ' This writes the field directly, bypassing the setter. A DBNull in this column
                  ' or any other column read here throws InvalidCastException.
                  Me._description = CType(table.Rows(0)("Description"), String)

                  'kludge to account for the 408 issue
                  If _description.Trim.EndsWith("-") Then
                     ' The text is trimmed before TrimEnd strips every trailing dash, as the test
                     ' does. For example, "State Tax--" becomes "State Tax", and "State Tax - "
                     ' becomes "State Tax ".
                     _description = _description.Trim.TrimEnd("-"c)
                  End If

                  _groupName = CType(table.Rows(0)("GroupName"), String)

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
      ''' Tests to see if the instances of PayCheckWithholding passed in is the same as this one.  This checks values.
      ''' </summary>
      ''' <param name="obj"></param>
      ''' <returns>True if the two PayCheck instances are equal to each other.</returns>
      ''' <remarks>This tests the values first.  If they are equal, then the calculated values are tested while ignoring the IsNew flags.</remarks>
      Public Overrides Function Equals(ByVal obj As Object) As Boolean

         If obj Is Nothing Then
            Return False

         ElseIf TypeOf obj Is PayCheckWithholding Then
            Dim paychkwithheld As PayCheckWithholding = DirectCast(obj, PayCheckWithholding)

            ' Description and GroupName are not part of equality, so two lines that differ only in
            ' label text compare equal.
            Return Me.PayCheckWithholdingId = paychkwithheld.PayCheckWithholdingId AndAlso
            Me.PayCheckSummaryId = paychkwithheld.PayCheckSummaryId AndAlso
            Me.WithholdingGroupId = paychkwithheld.WithholdingGroupId AndAlso
            Decimal.Compare(Me.Amount, paychkwithheld.Amount) = 0 AndAlso
            Me.IsExcluded = paychkwithheld.IsExcluded AndAlso
            Me.SortOrder = paychkwithheld.SortOrder

         Else

            ' Any non-null object of another type is not equal.
            Return False

         End If

      End Function


#End Region

   End Class


End Namespace
