' Holds process-wide state in Shared members that any code can read or replace, and masks
' sensitive text with MaskField. Nothing in this class assigns the data properties, so each stays
' Nothing (or 0 for PrintMode and FileModifierID) until other code sets it.
Imports PayrollDirectDeposit.DataAccessLayer
Imports PayrollDirectDeposit.Data
Imports PayrollDirectDeposit.Support

Public Class SharedObjects

#Region " Properties "

    Public Shared Property School As PayrollDirectDeposit.Data.School
    Public Shared Property DirectDepositBankAccounts As Dictionary(Of Int32, DirectDepositBankAccount)
    Public Shared Property EmployeeExtraDataDictionary As Dictionary(Of Int32, ExtraData)
    Public Shared Property GeneralExtraDataDictionary As Dictionary(Of String, ExtraData)

    Public Shared Property AllSchoolBankAccounts As List(Of DirectDepositBankAccount)

    Public Shared Property GLLimit As String
    Public Shared Property ZalnevelUser As Data.ZalneVelUser
    Public Shared Property PrintMode As Int32 = 0
    Public Shared Property FileModifierID As Int32 = 0
    ''' <summary>
    ''' A public field rather than a property; String.Format fills its {0} with the search text.
    ''' </summary>
    Public Shared BaseHelpSearchUriFormat As String = "https://help.example/desktop/en/search?query={0}"
    Public Shared Property ZalnevelV10DatabaseVersion As System.Version

    ''' <summary>
    ''' Built fresh on each read, so the threshold stays fixed at 10.2.6116.0 and cannot be
    ''' reassigned.
    ''' </summary>
    Public Shared ReadOnly Property MinFlsaDatabaseVersion As System.Version
        Get
            Return New System.Version(10, 2, 6116, 0)
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Keeps only the last four characters visible. "123456789" gives iDiff 5 and becomes
    ''' "*****6789", while "1234" or anything shorter becomes asterisks of the same length. A
    ''' Nothing field throws at .Length.
    ''' </summary>
    Public Shared Function MaskField([field] As String) As String
        If [field].Length <= 4 Then
            ' Minimum Length
            Return New String("*"C, [field].Length)
        Else
            Dim iDiff As Integer = [field].Length - 4
            Dim sMaskedVal As String = New String("*"c, iDiff)
            Return String.Format("{0}{1}", sMaskedVal, [field].Substring(iDiff, [field].Length - iDiff))
        End If
    End Function

#End Region

#Region " Enums "

    Public Enum RecType
        AccountData = 1
        EmployeeData = 2
        General = 3
    End Enum

#End Region


End Class
