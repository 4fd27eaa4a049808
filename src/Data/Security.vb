' Decides whether the current user may use this feature. The user's group type ID is first
' compared with the type ID of the system supervisor group, and a match grants access outright.
' Otherwise the group's limit rows are scanned and access is denied only when a row matches one
' fixed module, section, general and specific combination, so a group with no limit rows is
' allowed.
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.DataAccessLayer

Namespace Data
Public Class Security

#Region "Is User Authorized"

    ''' <summary>
    ''' Returns Object but only ever the Boolean True or False; exceptions from either lookup pass
    ''' through the rethrow unchanged.
    ''' </summary>
    Public Function IsAuthorized() As Object
        Try
            ' The supervisor check runs first, so a supervisor group never reaches the limits
            ' query.
            If GetSupervisorTID() = SharedObjects.ZalnevelUser.UserGroupTId Then Return True
            If IsUserAuthorized() Then Return True
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Shared Function GetSupervisorTID() As Integer
        Using sql As New SqlDataAccessLayer
            sql.CreateConnection(DatabaseHelper.GetConnectionString)
            sql.Query = "G_TypesTable_ReadByGroupNameAndTypeDescription"
            sql.AddParameter("@GroupName", "UserGroup")
            sql.AddParameter("@TypeDescription", "System Supervisor")
            Using dr As SqlClient.SqlDataReader = sql.ExecuteReader
                If dr.Read Then
                    Return dr.GetInt32(dr.GetOrdinal("TypeId"))
                Else
                    ' A missing supervisor type row throws rather than returning a value, and
                    ' IsAuthorized passes that on to its caller.
                    Throw New ArgumentException("Parameters GroupName=UserGroup, TypeDescription=System Supervisor produced no results.")
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the group from SharedObjects.ZalnevelUser, so that user must be set before this is
    ''' called.
    ''' </summary>
    Public Shared Function IsUserAuthorized() As Boolean
        Dim moduleNumber As Integer, section As Integer, general As Integer, specific As Integer
        Using SQL As New SqlDataAccessLayer
            SQL.CreateConnection(DatabaseHelper.GetConnectionString)
            SQL.Query = "G_UserGroupLimits_GetInfoListDetail_ByUserGroupTID"
            SQL.AddParameter("@UserGroupTID", SharedObjects.ZalnevelUser.UserGroupTId)

            Using dtLimits As DataTable = SQL.ExecuteDataTable()
                If dtLimits IsNot Nothing AndAlso dtLimits.Rows.Count > 0 Then
                    For i As Integer = 0 To dtLimits.Rows.Count - 1
                        moduleNumber = DirectCast(dtLimits.Rows(i)("Module"), Integer)
                        section = DirectCast(dtLimits.Rows(i)("Section"), Integer)
                        general = DirectCast(dtLimits.Rows(i)("General"), Integer)
                        specific = DirectCast(dtLimits.Rows(i)("Specific"), Integer)

                        ' All four values must match, since And and AndAlso share precedence here;
                        ' a row with Specific 1 does not deny, and the first matching row returns
                        ' False at once.
                        If moduleNumber = 30 AndAlso section = 10 AndAlso general = 46 And specific = 0 Then
                            Return False
                        End If
                    Next
                End If
            End Using
        End Using
        Return True
    End Function

#End Region

End Class
End Namespace
