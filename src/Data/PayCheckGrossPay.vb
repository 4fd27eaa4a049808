' Holds one PayCheckGrossPay row: summary, worked-school, work-area and pay-code ids, ST, OT and
' OP hours and rates, and a salary, loaded by PayCheckGrossId. InternalRead runs
' PR_PayCheckGrossPay_Read and copies the single returned row through the public setters, so each
' changed field raises a notification. The OPHours and OPRate pair is read only when
' DatabaseHelper.CheckMinFlsaDatabaseVersion returns True. The insert, update and delete overrides
' throw NotSupportedException.
Imports System.Data.SqlClient
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Support.Base

Namespace Data
    Public NotInheritable Class PayCheckGrossPay
        Inherits EditableDataType

#Region " Fields "

        ''' <summary>
        ''' The twelve fields map one to one onto the public properties. OPHours and OPRate stay 0
        ''' on a fresh instance until a read supplies them.
        ''' </summary>
        Private _payCheckGrossId As Integer
        Private _payCheckSummaryId As Integer
        Private _workedSchoolId As Integer
        Private _workAreaId As Integer
        Private _payCodeId As Integer
        Private _sTHours As Decimal
        Private _oTHours As Decimal
        Private _sTRate As Decimal
        Private _oTRate As Decimal
        Private _salary As Decimal
        Private _oPHours As Decimal
        Private _oPRate As Decimal

#End Region

#Region " Properties "

        ''' <summary>
        ''' PrimaryKey forwards to PayCheckGrossId, so keying through the base class also runs that
        ''' setter's SetNewFlag call.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return PayCheckGrossId
            End Get

            Set(ByVal value As Integer)
                PayCheckGrossId = value
            End Set
        End Property

        Public Property PayCheckGrossId() As Integer
            Get
                Return _payCheckGrossId
            End Get
            Set(value As Integer)
                ' SetNewFlag(False) and the notification happen only when the id differs, so
                ' reassigning the current id is silent.
                If Not value.Equals(_payCheckGrossId) Then _payCheckGrossId = value : NotifyPropertyChanged("PayCheckGrossId") : SetNewFlag(False)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the key, changing PayCheckSummaryId or any other non-key field never calls
        ''' SetNewFlag.
        ''' </summary>
        Public Property PayCheckSummaryId() As Integer
            Get
                Return _payCheckSummaryId
            End Get
            Set(value As Integer)
                If Not value.Equals(_payCheckSummaryId) Then _payCheckSummaryId = value : NotifyPropertyChanged("PayCheckSummaryId")
            End Set
        End Property

        Public Property WorkedSchoolId() As Integer
            Get
                Return _workedSchoolId
            End Get
            Set(value As Integer)
                If Not value.Equals(_workedSchoolId) Then _workedSchoolId = value : NotifyPropertyChanged("WorkedSchoolId")
            End Set
        End Property

        Public Property WorkAreaId() As Integer
            Get
                Return _workAreaId
            End Get
            Set(value As Integer)
                If Not value.Equals(_workAreaId) Then _workAreaId = value : NotifyPropertyChanged("WorkAreaId")
            End Set
        End Property

        Public Property PayCodeId() As Integer
            Get
                Return _payCodeId
            End Get
            Set(value As Integer)
                If Not value.Equals(_payCodeId) Then _payCodeId = value : NotifyPropertyChanged("PayCodeId")
            End Set
        End Property

        Public Property STHours() As Decimal
            Get
                Return _sTHours
            End Get
            Set(value As Decimal)
                ' Decimal.Equals compares numeric value, not scale. Assigning 8.00 over a stored
                ' 8.0 therefore keeps the old 8.0 and raises no notification, and the same holds
                ' for every decimal setter here.
                If Not value.Equals(_sTHours) Then _sTHours = value : NotifyPropertyChanged("STHours")
            End Set
        End Property

        Public Property OPHours() As Decimal
            Get
                Return _oPHours
            End Get
            Set(value As Decimal)
                If Not value.Equals(_oPHours) Then _oPHours = value : NotifyPropertyChanged("OPHours")
            End Set
        End Property

        Public Property OTHours() As Decimal
            Get
                Return _oTHours
            End Get
            Set(value As Decimal)
                If Not value.Equals(_oTHours) Then _oTHours = value : NotifyPropertyChanged("OTHours")
            End Set
        End Property

        Public Property STRate() As Decimal
            Get
                Return _sTRate
            End Get
            Set(value As Decimal)
                If Not value.Equals(_sTRate) Then _sTRate = value : NotifyPropertyChanged("STRate")
            End Set
        End Property

        Public Property OPRate() As Decimal
            Get
                Return _oPRate
            End Get
            Set(value As Decimal)
                If Not value.Equals(_oPRate) Then _oPRate = value : NotifyPropertyChanged("OPRate")
            End Set
        End Property

        Public Property OTRate() As Decimal
            Get
                Return _oTRate
            End Get
            Set(value As Decimal)
                If Not value.Equals(_oTRate) Then _oTRate = value : NotifyPropertyChanged("OTRate")
            End Set
        End Property

        Public Property Salary() As Decimal
            Get
                Return _salary
            End Get
            Set(value As Decimal)
                If Not value.Equals(_salary) Then _salary = value : NotifyPropertyChanged("Salary")
            End Set
        End Property

#End Region

#Region " Methods "

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.GetConnectionString())
                dal.Query = "PR_PayCheckGrossPay_Read"
                ' PayCheckGrossId is the key to read and is not itself reassigned. Zero rows or
                ' several rows leave all fields unchanged, without error.
                dal.AddParameter("@PayCheckGrossID", PayCheckGrossId)
                Using dt As DataTable = dal.ExecuteDataTable()
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        PayCheckSummaryId = CInt(dt.Rows(0)("PayCheckSummaryID"))
                        WorkedSchoolId = CInt(dt.Rows(0)("WorkedSchoolID"))
                        WorkAreaId = CInt(dt.Rows(0)("WorkAreaID"))
                        PayCodeId = CInt(dt.Rows(0)("PayCodeID"))
                        ' CDec converts each column value, so a DBNull in any of these columns
                        ' throws InvalidCastException before the setter is reached.
                        STHours = CDec(dt.Rows(0)("STHours"))
                        OTHours = CDec(dt.Rows(0)("OTHours"))
                        STRate = CDec(dt.Rows(0)("STRate"))
                        OTRate = CDec(dt.Rows(0)("OTRate"))
                        Salary = CDec(dt.Rows(0)("Salary"))
                        ' When the check returns False these two columns are never touched, so a
                        ' result set without them still loads. OPHours and OPRate then keep
                        ' whatever values they held before, which is 0 on a fresh instance.
                        If DatabaseHelper.CheckMinFlsaDatabaseVersion() Then
                            OPHours = CDec(dt.Rows(0)("OPHours"))
                            OPRate = CDec(dt.Rows(0)("OPRate"))
                        End If
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Every write override throws NotSupportedException, so this class only reads its row.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
        End Sub

        Public Overrides Function [Equals](ByVal obj As Object) As Boolean
            ' Nothing and objects of any other type are unequal. The TypeOf test runs before
            ' DirectCast, so the cast cannot fail.
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is PayCheckGrossPay Then
                Return False
            Else
                Dim inst As PayCheckGrossPay = DirectCast(obj, PayCheckGrossPay)

                ' All twelve values take part, including OPHours and OPRate even when they were
                ' not read. Because Decimal.Equals ignores scale, an STRate of 12.5 matches 12.50.
                Return PayCheckGrossId.Equals(inst.PayCheckGrossId) AndAlso
                PayCheckSummaryId.Equals(inst.PayCheckSummaryId) AndAlso
                WorkedSchoolId.Equals(inst.WorkedSchoolId) AndAlso
                WorkAreaId.Equals(inst.WorkAreaId) AndAlso PayCodeId.Equals(inst.PayCodeId) AndAlso
                STHours.Equals(inst.STHours) AndAlso OTHours.Equals(inst.OTHours) AndAlso
                STRate.Equals(inst.STRate) AndAlso OTRate.Equals(inst.OTRate) AndAlso
                Salary.Equals(inst.Salary) AndAlso OPHours.Equals(inst.OPHours) AndAlso OPRate.Equals(inst.OPRate)

            End If
        End Function

#End Region

    End Class
End Namespace
