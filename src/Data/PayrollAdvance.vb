#Region " Imports "

Imports PayrollDirectDeposit.Data.Collections
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
#End Region


Namespace Data


   ''' <summary>
   ''' The PayrollAdvance data type.
   ''' </summary>
   Public NotInheritable Class PayrollAdvance
      Inherits EditableDataType

#Region " member variables "

      ''' <summary>
      ''' The carried-forward advance balance for one employee-school id. EmployeeSchoolId is also
      ''' the primary key, and the read expects exactly one row for it.
      ''' </summary>
      Private _employeeSchoolId As Integer
      Private _advanceForward As Decimal

#End Region


#Region " overrides "

      ''' <summary>
      ''' Gets or sets the primary key of the PayrollAdvance.
      ''' </summary>
      Public Overrides Property PrimaryKey As Integer
         Get
            Return Me.EmployeeSchoolId
         End Get
         Set(value As Integer)
            ' The key is routed through the EmployeeSchoolId property, so a changed key raises
            ' PropertyChanged and clears the new flag.
            Me.EmployeeSchoolId = value
         End Set
      End Property

#End Region

#Region " constructors "

#End Region

#Region " Properties "

      ''' <summary>
      ''' EmployeeSchool Id
      ''' </summary>
      Public Property EmployeeSchoolId() As Integer
         Get
            Return _employeeSchoolId
         End Get
         Set(ByVal value As Integer)
            ' The flag is cleared only on a real change. Assigning 0 to a fresh instance leaves it
            ' marked new.
            If Not value.Equals(_employeeSchoolId) Then
               _employeeSchoolId = value
               NotifyPropertyChanged("EmployeeSchoolId")
               'Set the flag to show that this paycheck is not new
               SetNewFlag(False)
            End If
         End Set
      End Property


      ''' <summary>
      ''' Advance Forward
      ''' </summary>
      Public Property AdvanceForward() As Decimal
         Get
            Return _advanceForward
         End Get
         Set(ByVal value As Decimal)
            If Not value.Equals(_advanceForward) Then
               _advanceForward = value
               NotifyPropertyChanged("AdvanceForward")
            End If
         End Set
      End Property


#End Region

#Region " DataType implementation "

      ''' <summary>
      ''' Deletes the PayrollAdvance from the database.
      ''' </summary>
      ''' <param name="existingTransaction">An existing transaction if there needs to be more deletes as well (employee deletes need to do a lot of extra deleting).</param>
      Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         ' Advances can only be read. Every write path throws NotSupportedException.
         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Inserts or updates the PayrollAdvance in the database.
      ''' </summary>
      Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)

         Throw New NotSupportedException
      End Sub


      ''' <summary>
      ''' Populates the PayrollAdvance record information for its Id.
      ''' </summary>
      Protected Overrides Sub InternalRead()

         Using dataAccessLayer As New SqlDataAccessLayer

            dataAccessLayer.CreateConnection(DatabaseHelper.GetConnectionString)
            dataAccessLayer.Query = "PR_PayrollAdvance_Read"
            ' EmployeeSchoolId must be set first, because it is the only input to the read.
            dataAccessLayer.AddParameter("@EmployeeSchoolID", Me.EmployeeSchoolId)

            Using table As DataTable = dataAccessLayer.ExecuteDataTable
               ' Any row count other than one leaves AdvanceForward unchanged, which is 0 on a
               ' fresh instance. A DBNull value throws InvalidCastException.
               If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
                  Me.AdvanceForward = CType(table.Rows(0)("AdvanceForward"), Decimal)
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
      ''' Tests to see if the instances of PayrollAdvance passed in is the same as this one.  This checks values.
      ''' </summary>
      ''' <param name="obj"></param>
      ''' <returns>True if the two PayCheck instances are equal to each other.</returns>
      ''' <remarks>This tests the values first.  If they are equal, then the calculated values are tested while ignoring the IsNew flags.</remarks>
      Public Overrides Function Equals(ByVal obj As Object) As Boolean

         If obj Is Nothing Then
            Return False

         ElseIf TypeOf obj Is PayrollAdvance Then
            Dim advance As PayrollAdvance = DirectCast(obj, PayrollAdvance)

            ' Decimal.Compare ignores scale, so balances of 12.5 and 12.50 are equal.
            Return Me.EmployeeSchoolId = advance.EmployeeSchoolId AndAlso
            Decimal.Compare(Me.AdvanceForward, advance.AdvanceForward) = 0

         Else

            ' A non-null object of another type is not equal.
            Return False

         End If

      End Function


#End Region

   End Class


End Namespace
