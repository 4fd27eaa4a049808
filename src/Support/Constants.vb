Namespace Support
''' <summary>
''' Shared constants. Callers in other assemblies compile these values in and keep the old value
''' until they are rebuilt.
''' </summary>
Public NotInheritable Class Constants

    Public Const EXTRA_ID As Integer = 200

    ''' <summary>Used by InstallerView to verify if the user has the correct database version.</summary>
    Public Const MIN_DB_VERSION As String = "10.2.5181.0"


#Region "    Primitives"

    Public Const UNKNOWN As String = "Unknown"

    ''' <summary>
    ''' Holds Nothing, not an empty string, so calling a member on it throws. String.IsNullOrEmpty
    ''' treats it like an empty value.
    ''' </summary>
    Public Const NullString As String = Nothing

    ''' <summary>Short date format without a time: "MMM dd, yyyy"</summary>
    Public Const ShortDateOnlyFormat As String = "MMM dd, yyyy"

    ''' <summary>Long date format without a time: "MMMM dd, yyyy"</summary>
    Public Const LongDateOnlyFormat As String = "MMMM dd, yyyy"

    ''' <summary>Is used by reports to display a date in the "dd MMM yyyy" format.  Example: "13 May 2015"</summary>
    Public Const UniversalDateFormat As String = "dd MMM yyyy"

    ''' <summary>
    ''' ASCII record separator (code 30). CheckPrintPR joins the fields of every stub line with it,
    ''' so field text containing this character would be taken for a field boundary.
    ''' </summary>
    Public Const char30 As Char = Chr(30)

#End Region

#Region "   Dates"

    ''' <summary>
    ''' The lowest value that a date property can be set to.  Databases will use this as the minimum date value.
    ''' </summary>
    ''' <remarks>This is January 1, 1900.</remarks>
    Public Const NullDate As Date = #1/1/1900#
    ''' <summary>
    ''' The lowest value that a date property can be set to.  Databases will use this as the minimum date value.
    ''' </summary>
    ''' <remarks>This is January 1, 1900.</remarks>
    Public Const MinDate As Date = #1/1/1900#
    ''' <summary>
    ''' The highest value that a date property can be set to.  Databases will use this as the maximum date value.
    ''' </summary>
    ''' <remarks>This is December 31, 2070.</remarks>
    Public Const MaxDate As Date = #12/31/2070#

#End Region

#Region "   Configuration Names"

#Region "   Printers"

    ''' <summary>Use the Default Printer specified by Windows</summary>
    Public Const Use_Default_Printer As String = "Use Default Printer"

    ''' <summary>Select the Printer that is used to Print Pay Checks</summary>
    Public Const Paycheck_PrinterName As String = "PaycheckPrinterName"
    ''' <summary>Select the Font that is used to Print Pay Checks</summary>
    Public Const Paycheck_FontName As String = "PaycheckFontName"

    ''' <summary>Select the Printer that is used to Print Letters</summary>
    Public Const Letters_PrinterName As String = "LettersPrinterName"
    ''' <summary>Select the Font that is used to Print Letters</summary>
    Public Const Letters_FontName As String = "LettersFontName"

#End Region

#Region "   Accounts"

    ''' <summary>Get GL Account Names for Accounts Receivable.</summary>
    Public Const GL_AR_Account As String = "GL_AR_Account"
    ''' <summary>Get GL Account Names for Profit and Loss.</summary>
    Public Const GL_PandL_Account As String = "GL_PandL_Account"
    ''' <summary>Get GL Account Names for Accounts Payable.</summary>
    Public Const GL_AP_Account As String = "GL_AP_Account"
    ''' <summary>Get GL Account Names for Payroll Payable.</summary>
    Public Const GL_PP_Account As String = "GL_PP_Account"

#End Region

#End Region

End Class

End Namespace
