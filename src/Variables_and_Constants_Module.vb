''' <summary>
''' Holds application-wide shared state as public module fields: splash-screen font and caption
''' settings, a shared DataSet, connection settings, and Crystal Reports formula strings.
''' </summary>
Module Variables_and_Constants_Module

#Region "Constants"
    ' -------- Forms and Controls -------- 
    Public gstrSplash_fontname As String = "Arial"
    Public gintSplash_fontsize As Integer = 8
    Public gstrSplash_fontstyle As System.Drawing.FontStyle = Drawing.FontStyle.Regular
    Public gstrSplash_Version As String = ""
    Public gstrSplash_YearTitle As String = "School Year"

    ' -------- Database -------- 
    Public D_S As DataSet
    Public gintNo_DB_Conx As Integer = 0
    Public gintNo_DB_Conx_MSG As Integer = 110
    ''' <summary>
    ''' Read from Zalnevel.Database.Name when the module is first accessed.
    ''' </summary>
    Public gstrDatabase_Name As String = Zalnevel.Database.Name
    Public gstrForm_Name As String

    ' -------- Crystal Reports -------- 
    Public gstrCR_Formulas As String
    Public gstrCR_RptFormula As String
    Public gstrCR_GrpFormula As String
    Public gstrCR_DetailFormula As String
    Public gstrCR_Folder As String

    ' -------- Program --------
#End Region

End Module
