' Writes application events to the database through one shared method. RecordEvent first checks
' that the severity, type and component are declared enum members and that a message is present.
' It also requires that the two audit severities appear only with the Security type. It then sends
' one insert through SqlDataAccessLayer, using the connection string from DatabaseHelper. The
' instance members are read-only views over Friend fields that only code in the same assembly can
' set.
Imports PayrollDirectDeposit.Support
Imports PayrollDirectDeposit.DataAccessLayer

Public NotInheritable Class EventLog

#Region " Member Variables "

    ''' <summary>
    ''' Friend fields let other code in the assembly fill an instance, while outside callers see
    ''' only the read-only properties below.
    ''' </summary>
    Friend _severity As EventLogSeverity
    Friend _eventType As EventLogType
    Friend _component As EventLogComponent
    Friend _eventDate As DateTime
    Friend _zalnevelUserId As Integer
    Friend _identifier As String
    Friend _computer As String
    Friend _eventMessage As String
    Friend _schoolCode As String

#End Region

#Region " Properties "

    Public ReadOnly Property Severity() As EventLogSeverity
        Get
            Return _severity
        End Get
    End Property

    Public ReadOnly Property EventType() As EventLogType
        Get
            Return _eventType
        End Get
    End Property

    Public ReadOnly Property Component() As EventLogComponent
        Get
            Return _component
        End Get
    End Property

    Public ReadOnly Property EventDate() As DateTime
        Get
            Return _eventDate
        End Get
    End Property

    Public ReadOnly Property ZalnevelUserId() As Integer
        Get
            Return _zalnevelUserId
        End Get
    End Property

    Public ReadOnly Property Identifier() As String
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Computer() As String
        Get
            Return _computer
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return _eventMessage
        End Get
    End Property

    Public ReadOnly Property SchoolCode() As String
        Get
            Return _schoolCode
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Shared and returns nothing, so a caller learns of a rejected argument or a failed write only
    ''' through an exception.
    ''' </summary>
    Public Shared Sub RecordEvent(ByVal logSeverity As EventLogSeverity, ByVal logType As EventLogType, ByVal logComponent As EventLogComponent, ByVal zalnevelUserId As Int32, ByVal schoolId As Int32, ByVal message As String)
        ' IsDefined rejects integers cast to the enum that match no member. For example, CType(9,
        ' EventLogSeverity) throws here before any database work starts.
        If Not [Enum].IsDefined(GetType(EventLogSeverity), logSeverity) Then
            Throw New ArgumentOutOfRangeException("logSeverity")
        End If

        If Not [Enum].IsDefined(GetType(EventLogType), logType) Then
            Throw New ArgumentOutOfRangeException("logType")
        End If

        If Not [Enum].IsDefined(GetType(EventLogComponent), logComponent) Then
            Throw New ArgumentOutOfRangeException("logComponent")
        End If

        ' Nothing and "" both fail here, but a message of only spaces passes.
        If String.IsNullOrEmpty(message) Then
            Throw New ArgumentNullException("eventMessage")
        End If

        ' Security events must use one of the two audit severities, and every other type must not.
        ' Security with Information throws, while Application with Warning passes.
        If logType = EventLogType.Security Then
            If logSeverity <> EventLogSeverity.SecuritySuccess AndAlso logSeverity <> EventLogSeverity.SecurityFailure Then
                Throw New ArgumentException("Invalid log severity for specified log type.")
            End If
        Else
            If logSeverity = EventLogSeverity.SecuritySuccess OrElse logSeverity = EventLogSeverity.SecurityFailure Then
                Throw New ArgumentException("Invalid log severity for specified log type.")
            End If
        End If

        ' Using disposes the data layer object even when ExecuteNonQuery throws.
        Using dal As New SqlDataAccessLayer
            dal.CreateConnection(DatabaseHelper.GetConnectionString())

            dal.Query = "G_EventLog_Insert"

            ' Set the parameters
            dal.AddParameter("@Severity", logSeverity)
            dal.AddParameter("@EventType", logType)
            dal.AddParameter("@Component", logComponent)
            ' Only the enums and the message are checked, so zalnevelUserId and schoolId go to the
            ' query as given, including 0 or negative numbers.
            dal.AddParameter("@ZalnevelUserID", zalnevelUserId)
            ' The computer name comes from the machine running this code, not from the caller.
            dal.AddParameter("@Computer", System.Environment.MachineName)
            dal.AddParameter("@EventMessage", message)
            dal.AddParameter("@SchoolID", schoolId)

            dal.ExecuteNonQuery()
        End Using ' dal


    End Sub

#End Region

End Class
