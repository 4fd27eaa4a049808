Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.Support

Namespace Data
  ''' <summary>
  ''' Saved check-printing settings for one print context, held as raw bytes together with the time
  ''' they were saved. Insert, update and delete all throw NotSupportedException.
  ''' </summary>
  Public NotInheritable Class CheckPrintingSettings
    Inherits EditableDataType

    Private _printSettingsId As Integer
    Private _printContext As Integer
    Private _printSettings As Byte()

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Looks up the row by print context instead of by PrintSettingsId. The enum value is passed as
    ''' its Integer value.
    ''' </summary>
    Public Sub LoadByCheckPrintingContext(context As CheckPrintingContext)
      Using dal As New SqlDataAccessLayer()
        dal.CreateConnection(DatabaseHelper.GetConnectionString())

        dal.Query = "G_CheckPrintingSettings_ReadByCheckPrintingContext"
        dal.AddParameter("@CheckPrintingContext", CInt(context))

        Using table As DataTable = dal.ExecuteDataTable()
          If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
            ' we got a hit
            PrintSettingsId = DirectCast(table.Rows(0)("PrintSettingsID"), Integer)
            ' PrintContext is taken from the argument, not from the row.
            PrintContext = CInt(context)
            ' The PrintSettings column must be non-null binary data; DBNull makes DirectCast
            ' throw.
            PrintSettings = DirectCast(table.Rows(0)("PrintSettings"), Byte())
            ' This is written to the field because DateSaved has no setter, so no change
            ' notification is raised for it.
            _dateSaved = DirectCast(table.Rows(0)("DateSaved"), Date)
          End If
        End Using
      End Using
      ' This runs whether or not a row was found. With no match, the values recorded as original
      ' are the current ones, unchanged by this call.
      SaveOriginalValues()
    End Sub

    ''' <summary>
    ''' Implement CheckPrintingSettings Primary Key property
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property PrimaryKey As Integer
      Get
        Return PrintSettingsId
      End Get
      Set(value As Integer)
        PrintSettingsId = value
      End Set
    End Property


    ''' <summary>
    ''' Get or set the PrintSettingsID.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PrintSettingsId As Integer
      Get
        Return _printSettingsId
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_printSettingsId) Then
          ' set value
          _printSettingsId = value
          ' notify property changed
          NotifyPropertyChanged("PrintSettingsId")

          ' commit new object
          Me.SetNewFlag(False)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the PrintContext.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PrintContext As Integer
      Get
        Return _printContext
      End Get
      Set(value As Integer)
        ' has value changed?
        If Not value.Equals(_printContext) Then
          ' set value
          _printContext = value
          ' notify property changed
          NotifyPropertyChanged("PrintContext")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Get or set the PrintSettings.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PrintSettings As Byte()
      Get
        Return _printSettings
      End Get
      Set(value As Byte())
        ' has value changed?
        If Not value.Equals(_printSettings) Then
          ' set value
          _printSettings = value
          ' notify property changed
          NotifyPropertyChanged("PrintSettings")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Keeps this initializer value until a row is read by either load path.
    ''' </summary>
    Private _dateSaved As Date = New DateTime(1900, 1, 1)

    ''' <summary>
    ''' Read-only DateSaved.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DateSaved As Date
      Get
        Return _dateSaved
      End Get
    End Property

#Region " Not Supported Save Delete Update Function"
    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' InternalRead a CheckPrintingSettings Row 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalRead()

      Using dal As New SqlDataAccessLayer()
        dal.CreateConnection(DatabaseHelper.GetConnectionString())

        ' This read uses the current PrintSettingsId and does not reassign it. Only a single-row
        ' result is applied.
        dal.Query = "G_CheckPrintingSettings_Read"
        dal.AddParameter("@PrintSettingsID", PrintSettingsId)

        Using table As DataTable = dal.ExecuteDataTable()
          If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
            ' we got a hit
            PrintContext = DirectCast(table.Rows(0)("PrintContext"), Integer)
            PrintSettings = DirectCast(table.Rows(0)("PrintSettings"), Byte())
            _dateSaved = DirectCast(table.Rows(0)("DateSaved"), Date)
          End If
        End Using
      End Using
    End Sub

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="existingTransaction"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
      Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Restores from the original values
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub RestoreOriginalValues(obj As Object)
      ' its a pk so no need to restore
    End Sub

    ''' <summary>
    ''' Returns wether another object is equal to this object.
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks>Use class level equal</remarks>
    Public Overrides Function Equals(obj As Object) As Boolean
      ' Two instances are equal only when their id and context both match and their PrintSettings
      ' hold the same bytes (or both are unset).
      If (obj Is Nothing) Then
        Return False
      End If
      If TypeOf obj Is CheckPrintingSettings Then
        Dim rhs As CheckPrintingSettings = CType(obj, CheckPrintingSettings)
        ' note this is needed to say Equals, as with a sub-object, the DataObjectBase's = operator will be used and it
        ' simply compares object references.
        Return (Me.PrintSettingsId = rhs.PrintSettingsId AndAlso Me.PrintContext = rhs.PrintContext AndAlso
             DatabaseHelper.CompareByteArrays(Me.PrintSettings, rhs.PrintSettings))
      Else
        Return False
      End If
    End Function
#End Region
  End Class
End Namespace
