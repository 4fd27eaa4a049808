' Represents one region's OptionsRegion row and fetches it either as a full object by
' OptionsRegionId or as a bare value by description and region. InternalRead fills the instance
' through its setters, so fetched text is trimmed and each changed field raises a notification.
' The shared lookup returns the stored text untouched. Each database call opens and disposes its
' own SqlDataAccessLayer.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base

Namespace Data
    ''' <summary>
    ''' Read-only option value for one region. Only InternalRead and the shared value lookup reach
    ''' the database. The remaining overrides, apart from Equals, throw NotSupportedException.
    ''' </summary>
    Public NotInheritable Class OptionsRegion
        Inherits EditableDataType

#Region " Fields "

        ''' <summary>
        ''' These backing fields change only through the setters below, which compare before
        ''' assigning, so notifications fire on real changes only.
        ''' </summary>
        Private _optionsRegionId As Integer
        Private _optionsDefaultId As Integer
        Private _regionId As Integer
        Private _value As String
        Private _sys As Boolean

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Lets code in this assembly build an instance on which SetNewFlag(False) has already run
        ''' when isDefault is True. The public constructor does nothing beyond what the base class
        ''' does.
        ''' </summary>
        Friend Sub New(isDefault As Boolean)
            If isDefault Then SetNewFlag(False)
        End Sub

#End Region

#Region " Properties "

        Public Overrides Property PrimaryKey() As Integer
            Get
                Return OptionsRegionId
            End Get

            Set(ByVal value As Integer)
                OptionsRegionId = value
            End Set
        End Property

        Public Property OptionsRegionId() As Integer
            Get
                Return _optionsRegionId
            End Get
            Set(value As Integer)
                ' SetNewFlag(False) follows any change of the id, including one made through
                ' PrimaryKey. Reassigning the same id does nothing.
                If Not value.Equals(_optionsRegionId) Then _optionsRegionId = value : NotifyPropertyChanged("OptionsRegionId") : SetNewFlag(False)
            End Set
        End Property

        Public Property OptionsDefaultId() As Integer
            Get
                Return _optionsDefaultId
            End Get
            Set(value As Integer)
                If Not value.Equals(_optionsDefaultId) Then _optionsDefaultId = value : NotifyPropertyChanged("OptionsDefaultId")
            End Set
        End Property

        Public Property RegionId() As Integer
            Get
                Return _regionId
            End Get
            Set(value As Integer)
                If Not value.Equals(_regionId) Then _regionId = value : NotifyPropertyChanged("RegionId")
            End Set
        End Property

        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(Val As String)
                ' Nothing is refused with ArgumentNullException, and the text is trimmed before
                ' comparing, so assigning "5 " over a stored "5" raises no notification.
                If Val Is Nothing Then Throw New ArgumentNullException()
                Val = Val.Trim()
                If Not Val.Equals(_value) Then _value = Val : NotifyPropertyChanged("Value")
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

        'NOTES:  This sproc only returns a value field because that is all we want to retrieve.
        'If we don't return a description, region, or id field, we also have to drop them here  
        'so as not to confuse the DAL.     
        Public Shared Function Load_Value_ByDescriptionRegion(description As String, regionID As Integer) As String
            ' The description and the region id together must pick out exactly one row. Otherwise
            ' the result is an empty string, which callers cannot tell apart from a stored empty
            ' value.
            Dim result As String = ""

            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsRegion_Value_ByRegionAndDescription"
                dal.AddParameter("@Description", description)
                dal.AddParameter("@RegionID", regionID)
                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        ' The value is returned as stored, without the trim the Value setter would
                        ' apply.
                        result = CStr(dt.Rows(0)("Value"))
                    End If
                End Using
            End Using

            Return result
        End Function

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "G_OptionsRegion_Read"
                ' OptionsRegionId must be set before the read. It is sent as the key and not
                ' overwritten, and a result other than one row leaves all fields as they were.
                dal.AddParameter("@OptionsRegionID", OptionsRegionId)
                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        OptionsDefaultId = CInt(dt.Rows(0)("OptionsDefaultID"))
                        RegionId = CInt(dt.Rows(0)("RegionID"))
                        Value = CStr(dt.Rows(0)("Value"))
                        Sys = CBool(dt.Rows(0)("Sys"))
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Any save or delete that reaches these overrides ends in NotSupportedException.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            Throw New NotSupportedException
        End Sub

        Public Overrides Function [Equals](ByVal obj As Object) As Boolean
            ' The key and every field take part. Nothing or another type is not equal.
            Dim inst As OptionsRegion = TryCast(obj, OptionsRegion)
            ' The string comparison uses VB's =, so a Nothing Value equals an empty one. The
            ' integers and Sys compare with Equals.
            Return inst IsNot Nothing AndAlso OptionsRegionId.Equals(inst.OptionsRegionId) AndAlso
            OptionsDefaultId.Equals(inst.OptionsDefaultId) AndAlso RegionId.Equals(inst.RegionId) AndAlso
            Value = inst.Value AndAlso Sys.Equals(inst.Sys)
        End Function

#End Region

    End Class
End Namespace
