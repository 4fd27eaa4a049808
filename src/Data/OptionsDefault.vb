' Reads OptionsDefault rows, which pair a description with a value, a tool tip and a Sys flag, and
' calls two procedures named for registration. Shared helpers look an option up by description and
' return just its value, just its id, or a filled OptionsDefault. The instance path loads fields
' by OptionsDefaultId through InternalRead. Every call opens its own SqlDataAccessLayer inside a
' Using block, runs one stored procedure and disposes the layer, so no connection or transaction
' is shared between calls.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base

Namespace Data
    Public NotInheritable Class OptionsDefault
        Inherits EditableDataType

#Region " Fields "

        Private _optionsDefaultId As Integer
        Private _description As String
        Private _value As String
        Private _toolTip As String
        Private _sys As Boolean

#End Region

#Region " Properties "

        ''' <summary>
        ''' PrimaryKey forwards to OptionsDefaultId, so the base class's key and this class's id are
        ''' one value.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return OptionsDefaultId
            End Get

            Set(ByVal value As Integer)
                OptionsDefaultId = value
            End Set
        End Property

        Public Property OptionsDefaultId() As Integer
            Get
                Return _optionsDefaultId
            End Get
            Set(value As Integer)
                ' Changing the id calls SetNewFlag(False). An unchanged id, such as 0 on a fresh
                ' instance, triggers neither that call nor a notification.
                If Not value.Equals(_optionsDefaultId) Then _optionsDefaultId = value : NotifyPropertyChanged("OptionsDefaultId") : SetNewFlag(False)
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(value As String)
                ' Nothing throws ArgumentNullException. Otherwise the text is trimmed first, so a
                ' stored description never carries leading or trailing spaces.
                If value Is Nothing Then Throw New ArgumentNullException()
                value = value.Trim()
                If Not value.Equals(_description) Then _description = value : NotifyPropertyChanged("Description")
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(Val As String)
                If Val Is Nothing Then Throw New ArgumentNullException()
                Val = Val.Trim()
                If Not Val.Equals(_value) Then _value = Val : NotifyPropertyChanged("Value")
            End Set
        End Property

        Public Property ToolTip() As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                ' Unlike Description and Value, this setter does no trim, so a tool tip is stored
                ' exactly as given.
                If Not value.Equals(_toolTip) Then _toolTip = value : NotifyPropertyChanged("ToolTip")
            End Set
        End Property

        Public Property Sys() As Boolean
            Get
                Return _sys
            End Get
            Set(value As Boolean)
                If Not value.Equals(_sys) Then _sys = value : NotifyPropertyChanged("Sys")
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Runs a parameterless procedure and ignores any count or result it returns.
        ''' </summary>
        Public Shared Sub UpdateLastRegistrationAttempt()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsDefault_UpdateLastRegistrationAttempt"
                dal.ExecuteNonQuery()
            End Using
        End Sub

        Public Shared Sub ToggleAutomaticRegistration(enabled As Boolean)
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.GetConnectionString)
                dal.Query = "G_OptionsDefault_ToggleAutomaticRegistration"
                dal.AddParameter("@EnableAutomaticRegistration", enabled)
                dal.ExecuteNonQuery()
            End Using
        End Sub

        'This sproc only returns a value field because that is all we want to retrieve.
        'If we don't return a description or id field, we also have to drop them here
        'so as not to confuse the DAL.     
        Public Shared Function Load_Value_ByDescription(description As String) As String
            ' Returns an empty string when the description matches no row or more than one. A
            ' found value is not trimmed, because it bypasses the Value setter.
            Dim result As String = String.Empty

            If result = String.Empty Then
                Using dal As New SqlDataAccessLayer()
                    dal.CreateConnection(DatabaseHelper.GetConnectionString())
                    dal.Query = "G_OptionsDefault_Value_ByDescription"
                    dal.AddParameter("@Description", description)
                    Using dt As DataTable = dal.ExecuteDataTable
                        If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then result = CStr(dt.Rows(0)("Value"))
                    End Using
                End Using
            End If

            Return result
        End Function

        Public Shared Function Load_ID_ByDescription(description As String) As Integer
            Dim result As Integer

            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsDefault_ID_ByDescription"
                dal.AddParameter("@Description", description)
                Using dt As DataTable = dal.ExecuteDataTable
                    ' The result stays 0, the Integer default, unless exactly one row comes back,
                    ' so callers cannot tell a missing description from an id of 0.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then result = CInt(dt.Rows(0)("OptionsDefaultID"))
                End Using
            End Using

            Return result
        End Function

        ' Load a default option by description  
        Public Shared Function LoadDefaultOption_ByDescription(ByVal description As String) As OptionsDefault
            Dim result As OptionsDefault = Nothing

            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsDefault_ReadByDescription"
                dal.AddParameter("@Description", description)
                Using dt As DataTable = dal.ExecuteDataTable
                    ' Returns Nothing unless exactly one row matches. Description is taken from
                    ' the argument rather than the row and then trimmed by its setter, so a caller
                    ' passing " Foo " gets "Foo".
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        Dim inst As New OptionsDefault()
                        ' Going through the setter means SetNewFlag(False) runs on the loaded
                        ' instance whenever the row's id is not 0.
                        inst.OptionsDefaultId = CInt(dt.Rows(0)("OptionsDefaultID"))
                        inst.Description = description
                        inst.Value = CStr(dt.Rows(0)("Value"))
                        inst.ToolTip = CStr(dt.Rows(0)("ToolTip"))
                        inst.Sys = CBool(dt.Rows(0)("Sys"))

                        result = inst
                    End If
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Any write that reaches these overrides fails with NotSupportedException. Apart from the
        ''' two shared procedure calls above, options are only read here.
        ''' </summary>
        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsDefault_Read"
                ' The current OptionsDefaultId is the lookup key and is not reassigned. If the
                ' result is not exactly one row, every field keeps its prior value.
                dal.AddParameter("@OptionsDefaultID", OptionsDefaultId)
                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        Description = CStr(dt.Rows(0)("Description"))
                        Value = CStr(dt.Rows(0)("Value"))
                        ToolTip = CStr(dt.Rows(0)("ToolTip"))
                        Sys = CBool(dt.Rows(0)("Sys"))
                    End If
                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            Throw New NotSupportedException
        End Sub

        Public Overrides Function [Equals](ByVal obj As Object) As Boolean
            ' The key and every field take part. Nothing or another type is not equal.
            Dim inst As OptionsDefault = TryCast(obj, OptionsDefault)
            ' String fields use VB's =, under which a Nothing ToolTip equals an empty one.
            Return inst IsNot Nothing AndAlso OptionsDefaultId.Equals(inst.OptionsDefaultId) AndAlso
            Description = inst.Description AndAlso Value = inst.Value AndAlso
            ToolTip = inst.ToolTip AndAlso Sys.Equals(inst.Sys)
        End Function

#End Region

    End Class
End Namespace
