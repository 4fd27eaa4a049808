' Represents an employer bank account used for offset ACH entries, and stores it in an ExtraData
' record. The routing number is encrypted into Data1 with the GL key number. The other settings
' travel as eight char30-separated fields in Data2. Loading goes from the ExtraData constructor to
' decryption to ParseData2. Saving goes from RefreshExtraData, which encrypts and re-encodes, to
' ExtraDataItem.Save.
Imports System.Xml.Serialization
Imports Zalnevel.Extras

Namespace Data
''' <summary>
''' This class represents Direct Deposit Bank Account
''' </summary>
Public Class DirectDepositBankAccount
  Public Property GLKeyNumber As Int32 ' This field is (USGL_id from UserSchoolGLAccount) (Point to the Bank Account)
  Public Property SchoolID As Int32 ' This university/district school id that owns the bank.
  Public Property AccountType As Int32 ' Saving and Check
  Public Property RoutingNumber As String = "" 'bank routing number
  Public Property CompanyIDNumber As String = "" 'according to the Nacha specs this is District/University/Business Tax ID
  Public Property NameOnBankAccount As String = "" 'according to the Nacha specs (Account Title). This field must be between 1 and 22 characters.
  Public Property BankName As String = "" 'sponsor's name
  Public Property Comment As String = ""
  Public Property BankAccountNumberHidden As String
  Public Property BankAccountNumber As String
  Public Property IsOffSetAccount As Boolean
  Public Property FileType As Int32

  Public Property ExtraDataItem As ExtraData

  Public ReadOnly Property IsBankAccountAuthorized As Boolean
    Get
      ' CompanyIDNumber must be exactly 10 characters untrimmed, the routing number 9 after
      ' trimming, and GLKeyNumber positive.
      Return CompanyIDNumber.Length = 10 AndAlso NameOnBankAccount.Trim.Length > 0 AndAlso BankName.Trim.Length > 0 AndAlso Me.RoutingNumber.Trim.Length = 9 AndAlso GLKeyNumber > 0
    End Get
  End Property

  Public Property EmployerRoutingNumber As String

  Public Property TraceNumber As Integer
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Starts a new record keyed by the GL id with school -1. The parameterless constructor leaves
  ''' ExtraDataItem unset, so Save needs one of the other two constructors.
  ''' </summary>
  Public Sub New(bankGLID As Integer)
    GLKeyNumber = bankGLID
    SchoolID = -1
    ExtraDataItem = New ExtraData
    ExtraDataItem.ExtraID = Support.Constants.EXTRA_ID
    ExtraDataItem.SchoolId = -1
    ExtraDataItem.RecordType = SharedObjects.RecType.AccountData
    ExtraDataItem.KeyValue = bankGLID

  End Sub

  Public Sub New(exData As ExtraData)
    ExtraDataItem = exData
    GLKeyNumber = ExtraDataItem.KeyValue
    Try
      ' The key must match the GLKeyNumber that RefreshExtraData encrypts with, or decryption
      ' fails and both the routing number and Data1 are blanked.
      Me.RoutingNumber = ExtraData.Decrypt(ExtraDataItem.Data1, GLKeyNumber)
    Catch ex As Exception
      Me.RoutingNumber = ""
      ExtraDataItem.Data1 = ""
    End Try
    SchoolID = -1
    ParseData2()
  End Sub

#Region "Method"
  Public Overrides Function ToString() As String
    Return ToString(False, 0)
  End Function

  ''' <summary>
  ''' Uses the BatchPrintCheck entry layout with the 27/37 code pair, a blank identification column
  ''' and a caller-supplied amount; the parameterless overload passes 0.
  ''' </summary>
  Public Overloads Function ToString(isTest As Boolean, amount As Decimal) As String
    Try
      Dim tempName As String = Me.NameOnBankAccount.Trim

      If tempName.Length > 22 Then
        tempName = tempName.Substring(0, 22)
      End If
      Dim tempNumber As String = Me.BankAccountNumber.Trim.ToUpper

      If isTest Then
        If tempNumber.Length > 4 Then
          tempNumber = New String("*", tempNumber.Length - 4) & tempNumber.Substring(tempNumber.Length - 4)
        Else
          tempNumber = New String("*", tempNumber.Length)
        End If
      End If

      Return String.Format("6{0}{1,9}{2,-17}{3:0000000000}{4,-15}{5,-22}{6,2}0{7}{8:0000000}",
                         IIf(Me.AccountType = 0, "27", "37"),
                         Me.RoutingNumber,
                         tempNumber,
                         amount * 100, "", tempName.ToUpper, " ", Me.EmployerRoutingNumber, Me.TraceNumber)
    Catch ex As Exception
      Throw
    End Try
  End Function

  Private Sub ParseData2()
    Dim values As String() = Split(ExtraDataItem.Data2, Support.Constants.char30)
    ' With any field count other than eight, the properties keep their defaults and
    ' BankAccountNumber stays Nothing.
    If values.Length = 8 Then
      Me.CompanyIDNumber = values(0).Trim
      Me.NameOnBankAccount = values(1).Trim
      Me.BankName = values(2).Trim
      Me.AccountType = values(3)
      Me.BankAccountNumberHidden = values(4)
      Me.BankAccountNumber = values(4)
      ' The comparison ignores case but not surrounding spaces; any other text means False.
      Me.IsOffSetAccount = values(5).ToUpper = "YES"
      Me.Comment = values(6).Trim
      Me.FileType = values(7)
    End If
  End Sub

  Private Function CodeData2() As String
    ' Argument {8} is the separator, and the field order matches ParseData2.
    Return String.Format("{0}{8}{1}{8}{2}{8}{3}{8}{4}{8}{5}{8}{6}{8}{7}", Me.CompanyIDNumber.Trim, Me.NameOnBankAccount.Trim, Me.BankName.Trim,
                         Me.AccountType.ToString, Me.BankAccountNumberHidden, IIf(Me.IsOffSetAccount, "YES", "NO"), Me.Comment.Trim, Me.FileType,
                         Support.Constants.char30)
  End Function

  Private Sub RefreshExtraData()
    ExtraDataItem.Data1 = ExtraData.Encrypt(Me.RoutingNumber, Me.GLKeyNumber)
    ExtraDataItem.Data2 = CodeData2()
  End Sub

  Public Sub Save()
    Try
      ' This must run before saving so the stored Data1 and Data2 reflect the current properties.
      RefreshExtraData()
      ExtraDataItem.Save()
    Catch ex As Exception
      Throw
    End Try
  End Sub
#End Region

End Class
End Namespace
