

''' <summary>
''' Holds one general-ledger account as read-only properties over Friend fields, which code
''' elsewhere in the same assembly fills in after the constructor has set defaults. Instances order
''' by AlphaSortOrder through CompareTo, so a plain Sort of a list uses that number. The shared
''' ByDescription delegate gives a second ordering, by Description text. PrimaryKey is another name
''' for GLAccountId.
''' </summary>
Public NotInheritable Class GLAccountReadOnly
	Implements IComparable(Of GLAccountReadOnly)

	#Region " Constructor "

	''' <summary>
	''' Only the ID and the four string fields get explicit values. The other integers and the flags
	''' keep their defaults of 0 and False, and the string fields start as empty strings rather than
	''' Nothing.
	''' </summary>
	Public Sub New()
		' Initialize
		Me._gLAccountID = 0
		Me._gLAccountNumber = ""
		Me._description = ""
		Me._fullDescription = ""
		Me._inactiveDescription = ""
	End Sub
	#End Region

	#Region " Fields "
	''' <summary>
	''' The fields are Friend and the properties have no setters, so only code within this assembly
	''' can change an instance after it is constructed.
	''' </summary>
	Friend _gLAccountType As Integer
	Friend _gLAccountTypeID As Integer

	Friend _gLAccountGroupID As Integer
	Friend _sortOrder As Integer
	Friend _gLAccountID As Integer

	Friend _gLAccountNumber As String
	Friend _description As String

	Friend _isActive As Boolean
	Friend _isBankAccount As Boolean
	Friend _isCheckBook As Boolean

	Friend _isInUse As Boolean

	Friend _fullDescription As String
	Friend _alphaSortOrder As Integer
	Friend _inactiveDescription As String

	Friend _checkBookSortOrder As Integer
	#End Region

	#Region " Public methods "

       ''' <summary>
       ''' Pass this to List.Sort or Array.Sort to order by Description instead of by the
       ''' AlphaSortOrder ordering that CompareTo gives.
       ''' </summary>
       Public Shared ByDescription As Comparison(Of GLAccountReadOnly) = AddressOf SortByDescription

#Region " Public properties "
#Region " Non-field-related "
       Public ReadOnly Property PrimaryKey() As Integer
           Get
               Return Me.GLAccountId
           End Get
       End Property
#End Region
#Region " Fetched Properties "

       Public ReadOnly Property GLAccountType() As Integer
           Get
               Return Me._gLAccountType
           End Get
       End Property
       Public ReadOnly Property GLAccountTypeID() As Integer
           Get
               Return Me._gLAccountTypeID
           End Get
       End Property
       Public ReadOnly Property GLAccountGroupId() As Integer
           Get
               Return Me._gLAccountGroupID
           End Get
       End Property
       Public ReadOnly Property SortOrder() As Integer
           Get
               Return Me._sortOrder
           End Get
       End Property
       Public ReadOnly Property GLAccountId() As Integer
           Get
               Return Me._gLAccountID
           End Get
       End Property
       Public ReadOnly Property GLAccountNumber() As String
           Get
               Return Me._gLAccountNumber
           End Get
       End Property
       Public ReadOnly Property Description() As String
           Get
               Return Me._description
           End Get
       End Property
       Public ReadOnly Property IsActive() As Boolean
           Get
               Return Me._isActive
           End Get
       End Property
       Public ReadOnly Property IsBankAccount() As Boolean
           Get
               Return Me._isBankAccount
           End Get
       End Property
       Public ReadOnly Property IsCheckBook() As Boolean
           Get
               Return Me._isCheckBook
           End Get
       End Property
       Public ReadOnly Property IsInUse() As Boolean
           Get
               Return Me._isInUse
           End Get
       End Property

#End Region
#Region " Calculated Properties, etc. "
       Public ReadOnly Property FullDescription() As String
           Get
               Return Me._fullDescription
           End Get
       End Property
       Public ReadOnly Property AlphaSortOrder() As Integer
           Get
               Return Me._alphaSortOrder
           End Get
       End Property
       Public ReadOnly Property InactiveDescription() As String
           Get
               Return Me._inactiveDescription
           End Get
       End Property

#End Region

#End Region

	#End Region

	#Region " Public interface implementation "

	''' <summary>
	''' Compares with explicit tests rather than subtraction, so extreme values cannot overflow. For
	''' example, AlphaSortOrder 5 against 3 gives 1, 3 against 3 gives 0, and 2 against 3 gives -1.
	''' A Nothing argument counts as equal, not as smaller.
	''' </summary>
	Public Function CompareTo(ByVal other As GLAccountReadOnly) As Integer Implements IComparable(Of GLAccountReadOnly).CompareTo
		If other Is Nothing Then
			Return 0
		End If
		If Me.AlphaSortOrder > other.AlphaSortOrder Then 
			Return 1 
		End If
		If Me.AlphaSortOrder = other.AlphaSortOrder Then 
			Return 0
		End If
		Return -1
	End Function
	#End Region

	#Region " Private methods "
	Private Shared Function SortByDescription(ByVal x As GLAccountReadOnly, ByVal y As GLAccountReadOnly) As Integer

		' Both arguments must be non-Nothing, since Description is read from each. The string
		' operators follow the file's Option Compare setting, which under the default Binary mode
		' places uppercase letters before lowercase ones.
		If x.Description > y.Description Then
			Return 1
		End If
           If x.Description = y.Description Then
               Return 0
           End If

		Return -1
	End Function
	#End Region
End Class
