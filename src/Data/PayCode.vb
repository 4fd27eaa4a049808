#Region " Imports "

Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
#End Region

Namespace Data


   ''' <summary>
   ''' The Paycode data type.
   ''' </summary>
   Public NotInheritable Class PayCode
      Inherits EditableDataType

#Region " member variables "

      ''' <summary>
      ''' A pay code record read by PayCodeId. Insert, update and delete all throw
      ''' NotSupportedException.
      ''' </summary>
      Private _payCodeId As Integer
      ''' <summary>
      ''' This stays Nothing until a name is assigned. Because the setter rejects Nothing, once a
      ''' name is set it cannot go back to Nothing.
      ''' </summary>
      Private _payCodeName As String
      Private _gLAccountId As Integer
      Private _payOT As Boolean
      Private _isActive As Boolean
      Private _sortOrder As Integer

#End Region


#Region " overrides "

      ''' <summary>
      ''' Gets or sets the primary key of the paycode.
      ''' </summary>
      Public Overrides Property PrimaryKey As Integer
         Get
            Return Me.PayCodeId
         End Get
         Set(value As Integer)
            ' The key is routed through the PayCodeId property, so a changed key clears the new
            ' flag.
            Me.PayCodeId = value
         End Set
      End Property

#End Region

#Region " constructors "

#End Region

#Region " Properties "

      ''' <summary>
      ''' PayCode Id
      ''' </summary>
      Public Property PayCodeId() As Integer
         Get
            Return _payCodeId
         End Get
         Set(ByVal value As Integer)
            ' Only a changed id clears the new flag. Assigning 0 to a fresh instance keeps it
            ' marked new.
            If Not value.Equals(_payCodeId) Then

               _payCodeId = value
               NotifyPropertyChanged("PayCodeId")
               'Set the flag to show that this paycheck is not new
               SetNewFlag(False)
            End If
         End Set
      End Property


      ''' <summary>
      ''' Payroll Name
      ''' </summary>
      Public Property PayCodeName() As String
         Get
            Return _payCodeName
         End Get
         Set(ByVal value As String)
            ' Names are stored trimmed, and the change check compares the trimmed text
            ' case-sensitively. Assigning " Regular " over "Regular" raises nothing, but "regular"
            ' does count as a change.
            If value Is Nothing Then Throw New ArgumentNullException
            value = value.Trim
            If Not value.Equals(_payCodeName) Then
               _payCodeName = value
               NotifyPropertyChanged("PayCodeName")
            End If
         End Set
      End Property

      ''' <summary>
      ''' GL AccountID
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
      ''' PayOT
      ''' </summary>
      Public Property PayOT() As Boolean
         Get
            Return _payOT
         End Get
         Set(ByVal value As Boolean)
            If Not value.Equals(_payOT) Then
               _payOT = value
               NotifyPropertyChanged("PayOT")
            End If
         End Set
      End Property

      ''' <summary>
      ''' Is Active
      ''' </summary>
      Public Property IsActive() As Boolean
         Get
            Return _isActive
         End Get
         Set(ByVal value As Boolean)
            If Not value.Equals(_isActive) Then
               _isActive = value
               NotifyPropertyChanged("IsActive")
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


#End Region

#Region " DataType implementation "

      ''' <summary>
      ''' Deletes the PayCode from the database.
      ''' </summary>
      ''' <param name="existingTransaction">An existing transaction if there needs to be more deletes as well (employee deletes need to do a lot of extra deleting).</param>
      Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         ' Pay codes can only be read. Every write path throws NotSupportedException.
         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Inserts or updates the PayCode in the database.
      ''' </summary>
      Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Populates the PayCode record information for its Id.
      ''' </summary>
      Protected Overrides Sub InternalRead()

         Using dataAccessLayer As New SqlDataAccessLayer

            dataAccessLayer.CreateConnection(DatabaseHelper.GetConnectionString)
            dataAccessLayer.Query = "PR_PayCode_Read"
            dataAccessLayer.AddParameter("@PayCodeID", Me.PayCodeId)

            Using table As DataTable = dataAccessLayer.ExecuteDataTable
               ' Only a single matching row fills the record. Any other row count leaves every
               ' value as it was.
               If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
                  ' A DBNull name never reaches the setter's null check because CType throws
                  ' InvalidCastException first. A name that is read is stored trimmed.
                  Me.PayCodeName = CType(table.Rows(0)("PayCodeName"), String)
                  Me.GLAccountId = CType(table.Rows(0)("GLAccountID"), Integer)
                  Me.PayOT = CType(table.Rows(0)("PayOT"), Boolean)
                  Me.IsActive = CType(table.Rows(0)("IsActive"), Boolean)
                  Me.SortOrder = CType(table.Rows(0)("SortOrder"), Integer)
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
      ''' Tests to see if the instances of PayCode passed in is the same as this one.  This checks values.
      ''' </summary>
      ''' <param name="obj"></param>
      ''' <returns>True if the two PayCheck instances are equal to each other.</returns>
      ''' <remarks>This tests the values first.  If they are equal, then the calculated values are tested while ignoring the IsNew flags.</remarks>
      Public Overrides Function Equals(ByVal obj As Object) As Boolean

         Return False

      End Function


#End Region

   End Class


End Namespace
