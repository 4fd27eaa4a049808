' Prints payroll direct-deposit check pages through a shared PrintDocument: a check face with text
' placed by the designer layout, plus two stubs with a ruled grid of earnings, reimbursements,
' withholdings, benefits and totals. The public entry points store the layout, the paycheck IDs
' and the fallback check data in shared fields, then read per-machine printer, font and offset
' settings. StartPrint calls Print, which raises BeginPrint (printer, letter paper, tray, zero
' margins), QueryPageSettings (rejects paper under 8.5 by 11 inches) and PrintPage, which draws
' each paycheck in 3.5-inch bands measured in thousandths of an inch. Because every field is
' Shared, calls must not overlap, since a second job would overwrite the first one's state.
' NumberToText separately spells out an amount in words.
Imports PayrollDirectDeposit.Data
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml.Serialization


Namespace Support
    ''' <summary>
    ''' All members are Shared, so the class acts as a single print engine per process; an instance
    ''' created through the public constructor holds no state of its own.
    ''' </summary>
    Public NotInheritable Class CheckPrinter
        Public Sub New()

        End Sub
        ''' <summary>
        ''' WithEvents lets the Handles clauses below attach BeginPrint, QueryPageSettings and
        ''' PrintPage to whatever PrintDocument this field holds, so the new instance in StartPrint
        ''' is wired up simply by the assignment.
        ''' </summary>
        Private Shared WithEvents _PrintDocument As PrintDocument
        ''' <summary>
        ''' This exact text is a sentinel: BeginPrint compares against it and uses the system
        ''' default printer instead of a named one, and GetGlobalSettings passes the same text as
        ''' the default when no machine setting exists.
        ''' </summary>
        Private Shared _PrinterName As String = "Use Default Printer"
        ''' <summary>
        ''' Paper size and tray chosen by BeginPrint for the current job; StartPrint resets both to
        ''' Nothing so every job searches its printer again.
        ''' </summary>
        Private Shared _PaperSize As PaperSize = Nothing
        Private Shared _PaperSource As PaperSource = Nothing
        Private Shared _FontName As String = "Arial"
        ''' <summary>
        ''' Page origin in thousandths of an inch, recomputed on every page from the printer's hard
        ''' margins plus the user offset, and added to every X or Y the drawing methods use.
        ''' </summary>
        Private Shared _LeftOrigin As Integer
        Private Shared _TopOrigin As Integer
        Private Shared _DrawRects As Boolean = False
        ''' <summary>
        ''' Layout for the current job; PrintPage reads its style, and PrintCheck and PrintPRCheck
        ''' read its font size and designer objects.
        ''' </summary>
        Private Shared _CheckPrintDesignerSettings As CheckPrintingDesignerSettings
        ''' <summary>
        ''' Paycheck summary IDs for the next job; PrintPage loops over them.
        ''' </summary>
        Private Shared _PayCheckSummaryIds As List(Of Integer)
        ''' <summary>
        ''' User nudges in thousandths of an inch, clamped by GetGlobalSettings to -100..100, so at
        ''' most a tenth of an inch either way.
        ''' </summary>
        Private Shared _UsersXOffset As Integer
        Private Shared _UsersYOffset As Integer
        ''' <summary>
        ''' Data of the paycheck being drawn: the private PrintCheck replaces it for each ID, the
        ''' stub methods read it afterwards, and UpdatePrintDate acts on whichever paycheck was
        ''' drawn last.
        ''' </summary>
        Private Shared _ChkPR As CheckPrintPR
        ''' <summary>
        ''' Fallback values from the public PrintCheck; the number and date are written only into a
        ''' paycheck with no recorded print date, and _AccountNumber supplies the last four
        ''' characters on the check face.
        ''' </summary>
        Private Shared _CheckNumber As Integer
        Private Shared _PrintDate As Date
        Private Shared _AccountNumber As String
        ''' <summary>
        ''' When set, PrintText outlines each stub text cell in red to show its bounds; text on the
        ''' check face is never outlined.
        ''' </summary>
        Public Shared Property DrawTextRectangles() As Boolean
            Get
                Return _DrawRects
            End Get
            Set(value As Boolean)
                _DrawRects = value
            End Set
        End Property

        ''' <summary>
        ''' Prints a check application using the passed in design settings. Only prints a sample. No data is filled in.
        ''' </summary>
        ''' <param name="designerSettings">The layout to print.</param>
        Public Shared Sub PrintSample(designerSettings As CheckPrintingDesignerSettings)
            If (designerSettings Is Nothing) Then
                Throw New ArgumentNullException("designerSettings")
            End If
            ' The layout is held in shared state because the PrintPage handler reads it, not the
            ' caller. The empty list gives the page no paycheck, not the last one printed.
            _CheckPrintDesignerSettings = designerSettings
            _PayCheckSummaryIds = New List(Of Integer)
            GetGlobalSettings()
            StartPrint()

        End Sub

        ''' <summary>
        ''' Prints one paycheck. The check number, date (time part dropped) and account number go
        ''' into shared fields because the PrintPage handler reads them later rather than receiving
        ''' them. Any ID below 1, negatives included, is rejected.
        ''' </summary>
        Public Shared Sub PrintCheck(checkSummaryID As Integer, checkNumber As Integer, printDate As Date, accountNumber As String)
            _CheckNumber = checkNumber
            _PrintDate = printDate.Date
            _AccountNumber = accountNumber

            If (checkSummaryID < 1) Then Throw New ArgumentException("checkSummaryID cannot be 0.")

            ' A one-element list lets the single-check path reuse the list-driven loop in
            ' PrintPage.
            Dim listToPrint = New List(Of Integer)(1) From {checkSummaryID}
            APPRCheck(listToPrint)
        End Sub

        ''' <summary>
        ''' Shared path for a list of IDs: it always loads the payroll layout saved by the designer,
        ''' so a missing saved layout stops the job with an exception before any printer is touched.
        ''' </summary>
        Private Shared Sub APPRCheck(listToPrint As List(Of Integer))
            _PayCheckSummaryIds = listToPrint
            _CheckPrintDesignerSettings = GetDesignSettings(CheckPrintingContext.PR_Payroll)
            If (_CheckPrintDesignerSettings Is Nothing) Then Throw New ArgumentException(String.Format("Unable to get print designer settings for {0} context. Visit the Check Printing Designer and Save Settings to fix this.", CheckPrintingContext.PR_Payroll))
            GetGlobalSettings()
            StartPrint()
        End Sub

        ''' <summary>
        ''' Reads the per-machine printer name, font and X/Y offsets, falling back to the default
        ''' printer, Arial and zero. The offsets are stored as text and converted with CInt, so
        ''' non-numeric text throws. Example: a saved X offset of 250 becomes 100, and -40 stays
        ''' -40.
        ''' </summary>
        Private Shared Sub GetGlobalSettings()
            '------------------------get the machineSpecific Settings
            _PrinterName = MachineSpecificSetting.GetSetting(MachineSpecificSettings.Zalnevel_PaycheckPrinterName, "Use Default Printer", False)
            _FontName = MachineSpecificSetting.GetSetting(MachineSpecificSettings.Zalnevel_PaycheckFontName, "Arial", False)
            _UsersXOffset = CInt(MachineSpecificSetting.GetSetting(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetX, "0", False))
            _UsersYOffset = CInt(MachineSpecificSetting.GetSetting(MachineSpecificSettings.Zalnevel_CheckPrinterOffsetY, "0", False))

            ' Clamp each offset to plus or minus 100 thousandths of an inch.
            If _UsersXOffset < -100 Then _UsersXOffset = -100
            If _UsersXOffset > 100 Then _UsersXOffset = 100
            If _UsersYOffset < -100 Then _UsersYOffset = -100
            If _UsersYOffset > 100 Then _UsersYOffset = 100
        End Sub

        ''' <summary>
        ''' Loads the saved layout record for a context and deserializes its XML bytes into designer
        ''' settings; the combined payable context shares the plain payable record. Returns Nothing
        ''' when the record's key is not above zero or its bytes are missing or empty, which callers
        ''' treat as not configured.
        ''' </summary>
        Private Shared Function GetDesignSettings(context As CheckPrintingContext) As CheckPrintingDesignerSettings
            Dim cset As New CheckPrintingSettings()
            If (context = CheckPrintingContext.EL_PayableCombined) Then
                cset.LoadByCheckPrintingContext(CheckPrintingContext.EL_Payable)
            Else
                cset.LoadByCheckPrintingContext(context)
            End If

            If cset IsNot Nothing AndAlso cset.PrimaryKey > 0 AndAlso cset.PrintSettings IsNot Nothing AndAlso cset.PrintSettings.Length > 0 Then
                Dim bArray = cset.PrintSettings
                If bArray IsNot Nothing AndAlso bArray.Length > 0 Then
                    Dim designerSettings As CheckPrintingDesignerSettings
                    Using stream As New MemoryStream(bArray)
                        Dim serializer As New XmlSerializer(GetType(CheckPrintingDesignerSettings))
                        ' The bytes must hold XML written by an XmlSerializer for this same type;
                        ' malformed data makes Deserialize throw, and the exception reaches the
                        ' caller.
                        designerSettings = CType(serializer.Deserialize(stream), CheckPrintingDesignerSettings)

                    End Using
                    Return designerSettings
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Runs one job synchronously: Print raises BeginPrint, then QueryPageSettings and
        ''' PrintPage for each page, on this thread, before it returns.
        ''' </summary>
        Private Shared Sub StartPrint()
            ' Reset class level variables before each print job
            _PrintDocument = New PrintDocument
            _PaperSize = Nothing
            _PaperSource = Nothing

            Try
                _PrintDocument.Print()
            Catch ex As Exception
                ' A bare Throw rethrows with the original stack trace; the Finally still disposes
                ' the document and clears the field, whether the job succeeded or failed.
                Throw
            Finally
                _PrintDocument.Dispose()
                _PrintDocument = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Draws the text inside the rectangle, where DrawString wraps it to the rectangle's width;
        ''' the isStub flag only decides whether the red debug outline may apply.
        ''' </summary>
        Private Shared Sub PrintText(g As Graphics, txt As String, fnt As Font, brush As Brush, r1 As Rectangle, format As StringFormat, isStub As Boolean)
            g.DrawString(txt, fnt, brush, r1, format)
            If _DrawRects Then
                If isStub Then
                    g.DrawRectangle(Pens.Red, r1)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sets the printer, paper, tray, margins and document name once per job, before the first
        ''' page is queried.
        ''' </summary>
        Private Shared Sub _printDocument_BeginPrint(sender As Object, e As PrintEventArgs) Handles _PrintDocument.BeginPrint
            ' Set paper size if not set:
            If _PrinterName = "Use Default Printer" Then
                ' A fresh PrinterSettings starts on the system default printer, so its name is the
                ' default printer's name.
                Dim ps As New PrinterSettings
                _PrintDocument.PrinterSettings.PrinterName = ps.PrinterName
            Else
                _PrintDocument.PrinterSettings.PrinterName = _PrinterName
            End If

            ' Portrait is forced because every coordinate assumes a page 8.5 inches wide and 11
            ' inches tall.
            _PrintDocument.DefaultPageSettings.Landscape = False
            ' StartPrint clears _PaperSize and _PaperSource, so each job searches the names on its
            ' own printer. Names are compared case-insensitively. If no size is named "letter", the
            ' printer's own default size stays and QueryPageSettings decides.
            If _PaperSize Is Nothing Then
                For Each ps As PaperSize In _PrintDocument.PrinterSettings.PaperSizes
                    If ps.PaperName.ToLower = "letter" Then
                        _PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            If _PaperSize IsNot Nothing Then
                _PrintDocument.DefaultPageSettings.PaperSize = _PaperSize
            End If

            ' Set paper source if not set:
            If _PaperSource Is Nothing Then
                ' Same search for the paper source. If no source is named "automatically
                ' select", the printer's default tray is used.
                For Each sp As PaperSource In _PrintDocument.PrinterSettings.PaperSources
                    If sp.SourceName.ToLower = "automatically select" Then
                        _PaperSource = sp
                        Exit For
                    End If
                Next
            End If
            If _PaperSource IsNot Nothing Then
                _PrintDocument.DefaultPageSettings.PaperSource = _PaperSource
            End If

            ' Set the margins to zero, since the coordinates are paper-based:
            _PrintDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            _PrintDocument.DocumentName = "Zalnevel Payroll Check"

        End Sub

        ''' <summary>
        ''' Raised before each page. PaperSize dimensions are in hundredths of an inch, so 850 by
        ''' 1100 is 8.5 by 11 inches; anything smaller, such as A4 at 827 wide, throws and ends the
        ''' job through StartPrint.
        ''' </summary>
        Private Shared Sub _printDocument_QueryPageSettings(sender As Object, e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles _PrintDocument.QueryPageSettings
            ' Make sure the paper size is correct or throw an error
            If e.PageSettings.PaperSize.Width < 850 OrElse e.PageSettings.PaperSize.Height < 1100 Then
                Throw New System.ApplicationException("The printer: '" & e.PageSettings.PrinterSettings.PrinterName & "'" & vbNewLine & " does not support or is not set up for printing to '8.5 by 11 inch' paper size.")
            End If
        End Sub

        ''' <summary>
        ''' Draws the job's content: units become thousandths of an inch, the origin is shifted, the
        ''' layout style picks the bands, and each listed paycheck is drawn as a check and then its
        ''' stubs.
        ''' </summary>
        Private Shared Sub _printDocument_PrintPage(sender As Object, e As PrintPageEventArgs) Handles _PrintDocument.PrintPage
            ' Set the measurement units to be text-based:
            e.Graphics.PageUnit = GraphicsUnit.Inch

            ' Convert inches to 1000ths of an inch:
            e.Graphics.PageScale = 0.001

            ' Each page starts from the paper edge, so the user offset below is added once per page.
            _LeftOrigin = 0
            _TopOrigin = 0
            ' HardMarginX and HardMarginY are in hundredths of an inch; multiplying by ten gives
            ' thousandths, and negating moves the origin from the printable-area corner back to
            ' the paper edge. Example: a 0.25-inch margin (25) gives -250, and a user X offset of
            ' 30 then makes _LeftOrigin -220.
            If e.PageSettings.PrinterSettings.DefaultPageSettings.HardMarginX > 0 Then
                _LeftOrigin = CInt(-e.PageSettings.PrinterSettings.DefaultPageSettings.HardMarginX * 10)
            End If
            If e.PageSettings.PrinterSettings.DefaultPageSettings.HardMarginY > 0 Then
                _TopOrigin = CInt(-e.PageSettings.PrinterSettings.DefaultPageSettings.HardMarginY * 10)
            End If
            _LeftOrigin = _LeftOrigin + _UsersXOffset
            _TopOrigin = _TopOrigin + _UsersYOffset

            ' Use anti-aliasing to smooth text and curves:
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            e.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias

            ' Band starts in thousandths of an inch; a style outside the two cases leaves all
            ' three at zero.
            Dim yStartFirstCheck As Integer
            Dim ypos4FirstStub As Integer
            Dim ypos4SecodStub As Integer
            Dim checksPrinted As Integer

            Select Case _CheckPrintDesignerSettings.CheckPrintingStyle
                Case CheckPrintingStyle.Stub_CHECK_Stub
                    ' Stub - check - stub
                    ypos4FirstStub = 0
                    ' Each band is 3.5 inches, so the starts 0, 3500 and 7000 cover 10.5 of the 11
                    ' inches.
                    yStartFirstCheck = CInt(3.5 * 1000)
                    ypos4SecodStub = CInt(7 * 1000)
                Case CheckPrintingStyle.CHECK_Stub_Stub
                    ' Check - stub - stub
                    yStartFirstCheck = 0
                    ypos4FirstStub = CInt(3.5 * 1000)
                    ypos4SecodStub = CInt(7 * 1000)
            End Select
            ' Every ID is drawn on the page this event is handling. HasMorePages is set on each
            ' pass, so the value from the last pass remains, which is False; with an empty list
            ' the loop is skipped and the property keeps its default.
            For Each checkSummaryID As Integer In _PayCheckSummaryIds
                checksPrinted += 1
                ' The check must be drawn first: it loads the paycheck into _ChkPR, which
                ' PrintStubs then reads.
                PrintCheck(yStartFirstCheck, e.Graphics, checkSummaryID)
                PrintStubs(ypos4FirstStub, ypos4SecodStub, e.Graphics)
                If checksPrinted < _PayCheckSummaryIds.Count Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            Next
        End Sub

        ''' <summary>
        ''' Calls UpdateCheckNumber with no arguments on the paycheck drawn last; does nothing if no
        ''' check has been drawn in this process yet.
        ''' </summary>
        Public Shared Sub UpdatePrintDate()
            If _ChkPR IsNot Nothing Then _ChkPR.UpdateCheckNumber()
        End Sub

        Public Shared Sub UpdatePrintDateCombined(myList As List(Of Integer))

        End Sub

        ''' <summary>
        ''' Forwards the summary ID, check number and print date to the last-drawn paycheck object;
        ''' unlike the parameterless overload, it needs _ChkPR to have been set by an earlier print.
        ''' </summary>
        Public Shared Sub UpdatePrintDate(summaryID As Integer, checkNumber As Integer, printDate As Date, checkPrintContext As CheckPrintingContext)
            _ChkPR.UpdateCheckNumber(summaryID, checkNumber, printDate)
        End Sub

        ''' <summary>
        ''' Passes the data to the fields as they are placed in 
        ''' </summary>
        ''' <param name="ystart">Vertical start of the check section.</param>
        ''' <param name="g">Graphics to draw on.</param>
        ''' <param name="checkSummaryID">Check summary to print.</param>
        Private Shared Sub PrintCheck(ystart As Integer, g As Graphics, checkSummaryID As Integer)

            ' Font for print
            Dim format As New StringFormat
            format.Alignment = StringAlignment.Near
            format.LineAlignment = StringAlignment.Near

            Dim pen1 As New Pen(Color.Black)

            ' The check face uses the per-machine font name at the layout's size in points, while
            ' the stubs always use Arial.
            Dim fnt As New Font(_FontName, _CheckPrintDesignerSettings.FontSize, FontStyle.Regular, GraphicsUnit.Point)
            Dim blackBrush As New SolidBrush(Color.Black)

            ' Loads the paycheck and keeps it in _ChkPR so the stub methods that follow draw the
            ' same paycheck.
            _ChkPR = New CheckPrintPR(checkSummaryID)

            ' use the passed in print date and check number if none is recorded yet
            If _ChkPR.PrintDate = #1/1/1900# Then
                ' 1 January 1900 marks a paycheck with no recorded print; a paycheck that already
                ' has a date keeps its stored date and number, so a reprint shows the originals.
                _ChkPR.PrintDate = _PrintDate
                _ChkPR.CheckNumber = _CheckNumber.ToString()
            End If

            PrintPRCheck(_ChkPR, ystart, g, format, fnt, blackBrush)

            'clean house
            format.Dispose()
            pen1.Dispose()
            fnt.Dispose()
            blackBrush.Dispose()
        End Sub

        ''' <summary>
        ''' Draws both stubs for the current paycheck, each at its band start plus the page's top
        ''' origin. Each stub gets the ruled grid first and then the data; the X origin is added
        ''' inside the called methods.
        ''' </summary>
        Private Shared Sub PrintStubs(ystart1 As Integer, ystart2 As Integer, g As Graphics)
            Dim yPosition As Integer

            Dim fntStub As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
            Dim formatStub As New StringFormat
            formatStub.Alignment = StringAlignment.Near
            formatStub.LineAlignment = StringAlignment.Near

            Dim pen1 As New Pen(Color.Black)
            Dim blackBrush As New SolidBrush(Color.Black)

            For stubNum As Integer = 1 To 2
                Select Case stubNum
                    Case 1
                        yPosition = _TopOrigin + ystart1
                    Case Else
                        yPosition = _TopOrigin + ystart2
                End Select
                PrintPRStubSetup(g, yPosition, pen1)
                PrintPRStubsDetail(g, yPosition)
            Next

            'clean house
            formatStub.Dispose()
            pen1.Dispose()
            fntStub.Dispose()
            blackBrush.Dispose()
        End Sub

        ''' <summary>
        ''' Fills the check face. Each designer object is placed at its label offsets plus the page
        ''' origin, with Y measured from the check band's start, in a box 8 by 3 inches; only the
        ''' amount-text and full-address label types draw anything here.
        ''' </summary>
        Private Shared Sub PrintPRCheck(chk As CheckPrintPR, ystart As Integer, g As Graphics, stringformatLeft As StringFormat, fnt As Font, blackBrush As SolidBrush)
            Dim sourceBounds As New Rectangle(0, 0, 8000, 3000)

            ' Loop through the designer object list to display each active label:
            For Each designerObject As CheckPrintingDesignerObject In _CheckPrintDesignerSettings.DesignerObjects
                ' Position the source bounds from the designerObject and then adjust
                sourceBounds.X = CInt(designerObject.LabelX + _LeftOrigin)
                sourceBounds.Y = CInt(ystart + designerObject.LabelY + _TopOrigin)
                ' Now test each designerObject to see which to populate/print on the check
                Select Case CType(designerObject.LabelType, CheckPrintingLabelType)
                    Case CheckPrintingLabelType.CheckAmountText
                        ' Only the last four characters of the trimmed account number are printed:
                        ' "123456789" gives "6789", and a value of four characters or fewer is
                        ' printed whole.
                        Dim accountNumber = _AccountNumber.Trim()
                        If accountNumber.Length > 4 Then
                            accountNumber = accountNumber.Substring(accountNumber.Length - 4)
                        End If
                        PrintText(g, String.Format("Paid ${0} using Direct Deposit into Bank Account ending in {1}.", chk.Total, accountNumber), fnt, blackBrush, sourceBounds, stringformatLeft, False)
                    Case CheckPrintingLabelType.EmployeeFullAddress
                        PrintText(g, chk.FullAddress, fnt, blackBrush, sourceBounds, stringformatLeft, False)
                End Select
            Next designerObject
        End Sub

        ''' <summary>
        ''' Draws the fixed stub grid and headings relative to ystart: an outer box 7.5 by 2.9
        ''' inches starting half an inch in, a heading band, and the lower totals rows.
        ''' PrintPRStubsDetail places its cells on these same coordinates, so moving a line here
        ''' means moving the matching rectangles there.
        ''' </summary>
        Private Shared Sub PrintPRStubSetup(g As Graphics, ystart As Integer, blackPen As Pen)
            Using fnt As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

                Using format As New StringFormat
                    Using blackBrush As New SolidBrush(Color.Black)
                        format.Alignment = StringAlignment.Center
                        format.LineAlignment = StringAlignment.Center
                        ' Top Check
                        g.DrawRectangle(blackPen, _LeftOrigin + 500, ystart + 500, 7500, 2900)
                        ' The lines at 750 and 906 bound the column heading row, whose labels sit
                        ' at 752 with a height of 157.
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 750, _LeftOrigin + 8000, ystart + 750)
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 906, _LeftOrigin + 8000, ystart + 906)

                        ' Draw horizontal lines for check 1
                        g.DrawLine(blackPen, _LeftOrigin + 5250, ystart + 2438, _LeftOrigin + 8000, ystart + 2438)
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 2594, _LeftOrigin + 8000, ystart + 2594)
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 2750, _LeftOrigin + 5250, ystart + 2750)
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 3000, _LeftOrigin + 5250, ystart + 3000)
                        g.DrawLine(blackPen, _LeftOrigin + 500, ystart + 3156, _LeftOrigin + 5250, ystart + 3156)

                        ' Draw vertical lines for check 1
                        ' Check Stub
                        g.DrawLine(blackPen, _LeftOrigin + 2650, ystart + 750, _LeftOrigin + 2650, ystart + 2594)
                        g.DrawLine(blackPen, _LeftOrigin + 3575, ystart + 500, _LeftOrigin + 3575, ystart + 2594)
                        g.DrawLine(blackPen, _LeftOrigin + 4500, ystart + 750, _LeftOrigin + 4500, ystart + 2594)
                        g.DrawLine(blackPen, _LeftOrigin + 5250, ystart + 750, _LeftOrigin + 5250, ystart + 3400)
                        g.DrawLine(blackPen, _LeftOrigin + 6500, ystart + 750, _LeftOrigin + 6500, ystart + 2438)
                        g.DrawLine(blackPen, _LeftOrigin + 7250, ystart + 750, _LeftOrigin + 7250, ystart + 2438)
                        ' Total Column Line
                        g.DrawLine(blackPen, _LeftOrigin + 7000, ystart + 2438, _LeftOrigin + 7000, ystart + 3400)
                        g.DrawLine(blackPen, _LeftOrigin + 1687, ystart + 2594, _LeftOrigin + 1687, ystart + 3400)
                        g.DrawLine(blackPen, _LeftOrigin + 2875, ystart + 2594, _LeftOrigin + 2875, ystart + 3400)
                        g.DrawLine(blackPen, _LeftOrigin + 4064, ystart + 2594, _LeftOrigin + 4064, ystart + 3400)

                        ' Draw small vertical enders for box above AMOUNT column
                        g.DrawLine(blackPen, _LeftOrigin + 4685, ystart + 500, _LeftOrigin + 4685, ystart + 750)
                        g.DrawLine(blackPen, _LeftOrigin + 5795, ystart + 500, _LeftOrigin + 5795, ystart + 750)

                        format.Alignment = StringAlignment.Center
                        format.LineAlignment = StringAlignment.Center
                        Dim Labelrect As Rectangle

                        ' Column headings across top of 4-column table at left of check
                        Labelrect = New Rectangle(_LeftOrigin + 500, ystart + 752, 2150, 157)
                        PrintText(g, "Pay Code/Work Area", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 2650, ystart + 752, 925, 157)
                        PrintText(g, "ST Hours/Rate", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 3575, ystart + 752, 925, 157)
                        PrintText(g, "OT Hours/Rate", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 4500, ystart + 752, 750, 157)
                        PrintText(g, "Total", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 5250, ystart + 752, 1250, 157)
                        PrintText(g, "Withheld", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 6500, ystart + 752, 750, 157)
                        PrintText(g, "Current", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 7250, ystart + 752, 750, 157)
                        PrintText(g, "YTD", fnt, blackBrush, Labelrect, format, True)

                        ' Column heading across top of 2-column table at right of check
                        Labelrect = New Rectangle(_LeftOrigin + 5250, ystart + 2440, 1750, 157)
                        PrintText(g, "Benefit", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 7000, ystart + 2440, 1000, 157)
                        PrintText(g, "Remaining", fnt, blackBrush, Labelrect, format, True)
                        'line two
                        Labelrect = New Rectangle(_LeftOrigin + 500, ystart + 2596, 1188, 157)
                        PrintText(g, "Gross Wages", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 1687, ystart + 2596, 1188, 157)
                        PrintText(g, "Check Amount", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 2875, ystart + 2596, 1188, 157)
                        ' The EIC headings appear only when the paycheck's EIC text parses to a
                        ' nonzero number, the same test PrintPRStubsDetail uses for the values;
                        ' Decimal.Parse throws on non-numeric text.
                        If _ChkPR.EIC IsNot Nothing AndAlso Decimal.Parse(_ChkPR.EIC) <> 0 Then
                            PrintText(g, "EIC Payment", fnt, blackBrush, Labelrect, format, True)
                        End If

                        Labelrect = New Rectangle(_LeftOrigin + 4064, ystart + 2596, 1188, 157)
                        PrintText(g, "Current Advance", fnt, blackBrush, Labelrect, format, True)

                        'line 3
                        Labelrect = New Rectangle(_LeftOrigin + 500, ystart + 3002, 1188, 157)
                        PrintText(g, "YTD Gross Wages", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 1687, ystart + 3002, 1188, 157)
                        PrintText(g, "Check Number", fnt, blackBrush, Labelrect, format, True)

                        Labelrect = New Rectangle(_LeftOrigin + 2875, ystart + 3002, 1188, 157)
                        If _ChkPR.YTDEIC IsNot Nothing AndAlso Decimal.Parse(_ChkPR.YTDEIC) <> 0 Then
                            PrintText(g, "YTD EIC Payment", fnt, blackBrush, Labelrect, format, True)
                        End If

                        Labelrect = New Rectangle(_LeftOrigin + 4064, ystart + 3002, 1188, 157)
                        PrintText(g, "Outstanding Advance", fnt, blackBrush, Labelrect, format, True)
                    End Using
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Returns True when the school's stub-SSN option value contains the text "Masked", and the
        ''' SSN cell is printed only in that case. String.Contains is case-sensitive, so another
        ''' casing gives False.
        ''' </summary>
        Private Shared Function ShowSSN() As Boolean

            If OptionsSchool.Load_Value_ByDescriptionSchoolID("PR_CheckStubSSN", SharedObjects.School.SchoolId).Contains("Masked") Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Fills the stub grid for the paycheck in _ChkPR: first the single cells, each shrunk by
        ''' GetFontSize to fit, then three tables built as string lists (earnings with
        ''' reimbursements, withholdings, benefits). Each table settles one font size for all its
        ''' rows before any row is drawn.
        ''' </summary>
        Private Shared Sub PrintPRStubsDetail(g As Graphics, ystart As Integer)
            Dim fnt As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)

            Using format As New StringFormat()
                Using blackBrush As New SolidBrush(Color.Black)

                    format.Alignment = StringAlignment.Near
                    format.LineAlignment = StringAlignment.Center

                    ' The top-strip cells sit at ystart+500 with a height of 250, the space
                    ' between the box top and the heading band.
                    Dim cellRect As Rectangle = New Rectangle(_LeftOrigin + 550, ystart + 500, 3025, 250)
                    Dim s As String = _ChkPR.PayTo
                    ' GetFontSize returns a font that fits this one cell, so each single value can
                    ' end up at a different size.
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    format.Alignment = StringAlignment.Center
                    'employee SSN
                    If ShowSSN() Then
                        cellRect = New Rectangle(_LeftOrigin + 3575, ystart + 500, 1115, 250)
                        s = _ChkPR.EmployeeSSN
                        PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)
                    End If
                    cellRect = New Rectangle(_LeftOrigin + 4690, ystart + 500, 1115, 250)
                    s = _ChkPR.PrintDate.ToShortDateString
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    cellRect = New Rectangle(_LeftOrigin + 5805, ystart + 500, 2187, 250)
                    s = String.Format("{0} through {1}", _ChkPR.PayPeriodStart.ToShortDateString, _ChkPR.PayPeriodEnd.ToShortDateString)
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    ' The value cells at 2750 and 3157 sit just under their headings at 2596 and
                    ' 3002.
                    cellRect = New Rectangle(_LeftOrigin + 500, ystart + 2750, 1187, 250)
                    s = _ChkPR.PaycheckGross.ToString("n")
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    cellRect = New Rectangle(_LeftOrigin + 500, ystart + 3157, 1187, 250)
                    s = Decimal.Parse(_ChkPR.YTDGross).ToString("n") ' have to make sure the string is a decimal first
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    cellRect = New Rectangle(_LeftOrigin + 1687, ystart + 2750, 1187, 250)
                    s = _ChkPR.Total.ToString("n")
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    cellRect = New Rectangle(_LeftOrigin + 1687, ystart + 3157, 1187, 250)
                    s = _ChkPR.CheckNumber
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)
                    'EIC Payment
                    cellRect = New Rectangle(_LeftOrigin + 2874, ystart + 2750, 1187, 250)
                    ' EIC values are drawn only when present and nonzero, the same test that
                    ' decides whether their headings appear.
                    If _ChkPR.EIC IsNot Nothing Then
                        Dim eicPayment = Decimal.Parse(_ChkPR.EIC)
                        If (eicPayment <> 0) Then
                            PrintText(g, eicPayment.ToString("n"), GetFontSize(g, fnt, eicPayment.ToString("n"), cellRect), blackBrush, cellRect, format, True)
                        End If
                    End If
                    'YTD EIC
                    cellRect = New Rectangle(_LeftOrigin + 2874, ystart + 3157, 1187, 250)
                    If _ChkPR.YTDEIC IsNot Nothing Then
                        Dim eicYTD = Decimal.Parse(_ChkPR.YTDEIC)
                        If (eicYTD <> 0) Then
                            PrintText(g, eicYTD.ToString("n"), GetFontSize(g, fnt, eicYTD.ToString("n"), cellRect), blackBrush, cellRect, format, True)
                        End If
                    End If

                    cellRect = New Rectangle(_LeftOrigin + 4061, ystart + 2750, 1187, 250)
                    s = _ChkPR.CurrentAdvance.ToString("n")
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    cellRect = New Rectangle(_LeftOrigin + 4061, ystart + 3157, 1187, 250)
                    s = _ChkPR.OutstandingAdvance.ToString("n")
                    PrintText(g, s, GetFontSize(g, fnt, s, cellRect), blackBrush, cellRect, format, True)

                    '-------------------------------------------------------------

                    Dim blurb1, blurb2, blurb3, blurb4 As New List(Of String)

                    'column headings for Total columns
                    Dim blurb5 As String = String.Empty
                    ' Earnings columns are description, straight time, overtime and total, each
                    ' one row (156) tall; labelrect5 is the whole description column, 2025 by
                    ' 1625, used to test all descriptions together.
                    Dim labelrect1 As Rectangle = New Rectangle(_LeftOrigin + 562, ystart + 950, 2062, 156)
                    Dim labelrect2 As Rectangle = New Rectangle(_LeftOrigin + 2712, ystart + 950, 800, 156)
                    Dim labelrect3 As Rectangle = New Rectangle(_LeftOrigin + 3637, ystart + 950, 800, 156)
                    Dim labelrect4 As Rectangle = New Rectangle(_LeftOrigin + 4562, ystart + 950, 625, 156)
                    Dim labelrect5 As Rectangle = New Rectangle(_LeftOrigin + 562, ystart + 950, 2025, 1625)
                    ' Each earnings record is one string split on Constants.char30 into four
                    ' fields. A record with any other count adds no row, and numeric fields are
                    ' reformatted with group separators and two decimals.
                    For Each j In _ChkPR.PayCheckGrossCollection

                        Dim strArray() As String = Split(j, Constants.char30)
                        Dim tempFont As Font
                        If strArray.Length = 4 Then
                            blurb1.Add(strArray(0))
                            If IsNumeric(strArray(1)) Then
                                blurb2.Add(Decimal.Parse(strArray(1)).ToString("n"))
                            Else
                                blurb2.Add(strArray(1))
                            End If
                            If IsNumeric(strArray(2)) Then
                                blurb3.Add(Decimal.Parse(strArray(2)).ToString("n"))
                            Else
                                blurb3.Add(strArray(2))
                            End If
                            If IsNumeric(strArray(3)) Then
                                blurb4.Add(Decimal.Parse(strArray(3)).ToString("n"))
                            Else
                                blurb4.Add(strArray(3))
                            End If

                            blurb5 = blurb5 & String.Format("{0}{1}", strArray(0), vbNewLine)
                            'check to see if fontsize changed in 1 to 4 cells, and then check again in 4 cells for 5 columns
                            tempFont = GetFontSize(g, fnt, strArray(0), labelrect1)
                            If tempFont.Size < fnt.Size Then fnt = New Font(fnt.Name, tempFont.Size)

                            tempFont = GetFontSize(g, fnt, strArray(1), labelrect2)
                            If tempFont.Size < fnt.Size Then fnt = New Font(fnt.Name, tempFont.Size)

                            tempFont = GetFontSize(g, fnt, strArray(2), labelrect3)
                            If tempFont.Size < fnt.Size Then fnt = New Font(fnt.Name, tempFont.Size)

                            tempFont = GetFontSize(g, fnt, strArray(3), labelrect4)
                            If tempFont.Size < fnt.Size Then fnt = New Font(fnt.Name, tempFont.Size)

                        End If
                        ' max 30 rows
                        If blurb1.Count = 30 Then
                            Exit For
                        End If
                    Next

                    'add spacer  
                    If blurb1.Count() <> 30 Then
                        If _ChkPR.MiscExpenseCollection.Count > 0 Then
                            blurb1.Add("----- Reimbursements -----")
                            blurb2.Add("-----")
                            blurb3.Add("-----")
                            blurb4.Add("-----")
                            If blurb1.Count() <> 30 Then
                                For Each j In _ChkPR.MiscExpenseCollection
                                    Dim strArray() As String = Split(j, Constants.char30)
                                    Dim tempFont As Font
                                    ' Reimbursement records have two fields, description and
                                    ' amount; the amount goes in the total column and the hours
                                    ' columns stay blank.
                                    If strArray.Length = 2 Then
                                        blurb1.Add(strArray(0))
                                        blurb2.Add(String.Empty)
                                        blurb3.Add(String.Empty)
                                        If IsNumeric(strArray(1)) Then
                                            blurb4.Add(Decimal.Parse(strArray(1)).ToString("n"))
                                        Else
                                            blurb4.Add(strArray(1))
                                        End If

                                        blurb5 = blurb5 & String.Format("{0}{1}", strArray(0), vbNewLine)

                                        'check to see if fontsize changed in 1 to 4 cells, and then check again in 4 cells for 5 columns
                                        tempFont = GetFontSize(g, fnt, strArray(0), labelrect1)
                                        If tempFont.Size < fnt.Size Then
                                            fnt = New Font(fnt.Name, tempFont.Size)
                                        End If
                                        tempFont = GetFontSize(g, fnt, strArray(1), labelrect4)
                                        If tempFont.Size < fnt.Size Then
                                            fnt = New Font(fnt.Name, tempFont.Size)
                                        End If
                                    End If
                                    ' max 30 rows
                                    If blurb1.Count = 30 Then
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                    'recheck to see if font changed in 1 to 5 merged cells for all strings
                    Dim columnFont As Font = GetFontSize(g, fnt, blurb5.Trim, labelrect5)

                    If columnFont.Size < fnt.Size Then
                        fnt = New Font(fnt.Name, columnFont.Size)
                    End If
                    ' The withholding table on the right has description, current and YTD columns,
                    ' with a 1125 by 1450 block for the joined-description test. It starts from
                    ' its own 9-point font, so shrinking in the earnings table does not carry
                    ' over.
                    Dim labelrect6 As Rectangle = New Rectangle(_LeftOrigin + 5313, ystart + 950, 1125, 156)
                    Dim labelrect7 As Rectangle = New Rectangle(_LeftOrigin + 6563, ystart + 950, 625, 156)
                    Dim labelrect8 As Rectangle = New Rectangle(_LeftOrigin + 7313, ystart + 950, 625, 156)
                    labelrect5 = New Rectangle(_LeftOrigin + 5313, ystart + 950, 1125, 1450)
                    ' ------------- Withholdings
                    blurb5 = String.Empty
                    Dim withblurb1 As New List(Of String)
                    Dim withblurb2 As New List(Of String)
                    Dim withblurb3 As New List(Of String)
                    'column headings for Total columns
                    Dim withFnt As New Font(fnt.Name, 9)
                    ' Withholding records need three fields and others are skipped; no row limit
                    ' applies here, so only the block test keeps a long list inside its column.
                    If _ChkPR.WithholdingCollection.Count > 0 Then
                        For Each j In _ChkPR.WithholdingCollection
                            Dim strArray() As String = Split(j, Constants.char30)
                            Dim tempFont As Font
                            If strArray.Length = 3 Then
                                withblurb1.Add(strArray(0))
                                If IsNumeric(strArray(1)) Then
                                    withblurb2.Add(Decimal.Parse(strArray(1)).ToString("n"))
                                Else
                                    withblurb2.Add(strArray(1))
                                End If
                                If IsNumeric(strArray(2)) Then
                                    withblurb3.Add(Decimal.Parse(strArray(2)).ToString("n"))
                                Else
                                    withblurb3.Add(strArray(2))
                                End If

                                blurb5 = blurb5 & String.Format("{0}{1}", strArray(0), vbNewLine)

                                'check to see if fontsize changed in 1 to 3 cells, and then check again in 4 cells for 4 columns
                                tempFont = GetFontSize(g, withFnt, strArray(0), labelrect6)
                                If tempFont.Size < withFnt.Size Then
                                    withFnt = New Font(fnt.Name, tempFont.Size)
                                End If

                                tempFont = GetFontSize(g, withFnt, strArray(1), labelrect7)
                                If tempFont.Size < withFnt.Size Then
                                    withFnt = New Font(fnt.Name, tempFont.Size)
                                End If

                                tempFont = GetFontSize(g, withFnt, strArray(2), labelrect8)
                                If tempFont.Size < withFnt.Size Then
                                    withFnt = New Font(fnt.Name, tempFont.Size)
                                End If
                            End If
                        Next
                    End If
                    'recheck to see if font changed in 1 to 5 merged cells for all strings

                    columnFont = GetFontSize(g, withFnt, blurb5.Trim, labelrect5)
                    If columnFont.Size < withFnt.Size Then
                        withFnt = New Font(fnt.Name, columnFont.Size)
                    End If

                    ' ------------- Benefits
                    Dim labelrect9, labelrect10 As Rectangle
                    ' The benefit table sits under the Benefit and Remaining headings: two
                    ' columns, with a 1700 by 750 block for the joined-description test.
                    labelrect9 = New Rectangle(_LeftOrigin + 5313, ystart + 2625, 1700, 156)
                    labelrect10 = New Rectangle(_LeftOrigin + 7063, ystart + 2625, 875, 156)
                    labelrect5 = New Rectangle(_LeftOrigin + 5313, ystart + 2625, 1700, 750)
                    blurb5 = String.Empty
                    Dim benblurb1 As New List(Of String)
                    Dim benblurb2 As New List(Of String)
                    'column headings for Total columns
                    Dim benFnt As New Font(fnt.Name, 9)
                    Dim counter As Integer = 0
                    If _ChkPR.BenefitCollection.Count > 0 Then
                        For Each j In _ChkPR.BenefitCollection
                            Dim strArray() As String = Split(j, Constants.char30)
                            Dim tempFont As Font
                            ' Benefit values are kept as given rather than reformatted as numbers,
                            ' and at most 10 valid records are taken.
                            If strArray.Length = 2 Then
                                benblurb1.Add(strArray(0))
                                benblurb2.Add(strArray(1))

                                blurb5 = blurb5 & String.Format("{0}{1}", strArray(0), vbNewLine)
                                'check to see if fontsize changed in 1 to 3 cells, and then check again in 4 cells for 4 columns
                                tempFont = GetFontSize(g, benFnt, strArray(0), labelrect9)
                                If tempFont.Size < benFnt.Size Then
                                    benFnt = New Font(fnt.Name, tempFont.Size)
                                End If
                                'check to see if fontsize changed in 1 to 3 cells, and then check again in 4 cells for 4 columns
                                tempFont = GetFontSize(g, benFnt, strArray(1), labelrect10)
                                If tempFont.Size < benFnt.Size Then
                                    benFnt = New Font(fnt.Name, tempFont.Size)
                                End If
                                counter += 1
                                If counter = 10 Then Exit For
                            End If
                        Next
                    End If
                    'recheck to see if fontsize changed in 1 to 3 cells, and then check again in 4 cells for 4 columns
                    columnFont = GetFontSize(g, benFnt, blurb5.Trim, labelrect5)
                    If columnFont.Size < benFnt.Size Then
                        benFnt = New Font(fnt.Name, columnFont.Size)
                    End If
                    '-------------------------------------------------------------
                    'print the values here ONLY if there are values

                    If blurb1.Count > 0 Then
                        ' Row height is the measured height of the first row in the settled font,
                        ' capped at 156, the height of the heading band. Every row steps down by
                        ' it from ystart+950; for example, at a height of 120 the fifth row starts
                        ' at 950 + 4 x 120 = 1430.
                        Dim cellHeight As Integer = Math.Min(CInt(g.MeasureString(blurb1(0), fnt).Height), 156)
                        For i As Integer = 0 To blurb1.Count - 1
                            ' Descriptions are left-aligned and amounts right-aligned within their
                            ' column rectangles.
                            format.Alignment = StringAlignment.Near
                            PrintText(g, blurb1(i), fnt, blackBrush, labelrect1, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, blurb2(i), fnt, blackBrush, labelrect2, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, blurb3(i), fnt, blackBrush, labelrect3, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, blurb4(i), fnt, blackBrush, labelrect4, format, True)
                            labelrect1.Y = labelrect1.Y + cellHeight
                            labelrect2.Y = labelrect2.Y + cellHeight
                            labelrect3.Y = labelrect3.Y + cellHeight
                            labelrect4.Y = labelrect4.Y + cellHeight
                        Next
                    End If

                    If withblurb1.Count > 0 Then
                        ' Withholding rows step the same way, measured in their own font.
                        Dim cellHeight As Integer = Math.Min(CInt(g.MeasureString(withblurb1(0), withFnt).Height), 156)
                        For i As Integer = 0 To withblurb1.Count - 1
                            format.Alignment = StringAlignment.Near
                            PrintText(g, withblurb1(i), withFnt, blackBrush, labelrect6, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, withblurb2(i), withFnt, blackBrush, labelrect7, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, withblurb3(i), withFnt, blackBrush, labelrect8, format, True)
                            labelrect6.Y = labelrect6.Y + cellHeight
                            labelrect7.Y = labelrect7.Y + cellHeight
                            labelrect8.Y = labelrect8.Y + cellHeight
                        Next
                    End If

                    If benblurb1.Count > 0 Then
                        ' Benefit rows step the same way, measured in the benefit font.
                        Dim cellHeight As Integer = Math.Min(CInt(g.MeasureString(benblurb1(0), benFnt).Height), 156)
                        For i As Integer = 0 To benblurb1.Count - 1
                            format.Alignment = StringAlignment.Near
                            PrintText(g, benblurb1(i), benFnt, blackBrush, labelrect9, format, True)
                            format.Alignment = StringAlignment.Far
                            PrintText(g, benblurb2(i), benFnt, blackBrush, labelrect10, format, True)
                            labelrect9.Y = labelrect9.Y + cellHeight
                            labelrect10.Y = labelrect10.Y + cellHeight
                        Next
                    End If

                End Using
            End Using
            fnt.Dispose()
        End Sub


        ''' <summary>
        ''' Finds a size at which the text fits the rectangle, one point at a time, and returns
        ''' either the font passed in or a new smaller one. MeasureString returns values in the
        ''' Graphics page units, so they compare directly with rectangle sizes in thousandths of an
        ''' inch.
        ''' </summary>
        Private Shared Function GetFontSize(g As Graphics, fnt As Font, text As String, rect As Rectangle) As Font
            Dim Fwidth As Integer = rect.Width
            Dim Fheight As Integer = rect.Height
            Dim txtSize As SizeF = g.MeasureString(text, fnt)
            Do
                ' Sizes below 4 are raised to 4, and a font of exactly 4 points is returned at
                ' once without measuring, so text at the floor may still overflow its cell.
                If fnt.Size < 4 Then
                    fnt = New Font(fnt.Name, 4, fnt.Style, fnt.Unit)
                End If
                If fnt.Size = 4 Then
                    Exit Do
                Else
                    ' When only the width is too large, the text is measured again wrapped to the
                    ' cell width, since DrawString wraps inside a rectangle. Example: a name 3500
                    ' wide in a 3025 by 250 cell is accepted if the wrapped lines still fit in
                    ' 250; otherwise the size drops.
                    If CInt(txtSize.Width) > Fwidth AndAlso CInt(txtSize.Height) <= Fheight Then
                        txtSize = g.MeasureString(text, fnt, Fwidth)
                    End If

                    If CInt(txtSize.Width) <= Fwidth AndAlso CInt(txtSize.Height) <= Fheight Then
                        Exit Do
                    Else
                        ' Each pass lowers the size by one point and measures the text unwrapped,
                        ' so 9 points tries 8, then 7, and so on. Style and unit are kept; a
                        ' fractional size such as 4.5 drops to 3.5 and is then raised to the
                        ' floor.
                        fnt = New Font(fnt.Name, fnt.Size - 1, fnt.Style, fnt.Unit)
                        txtSize = g.MeasureString(text, fnt)
                    End If
                End If
            Loop
            Return fnt
        End Function
        ''' <summary>
        ''' Spells a decimal amount for the written line of a check. Example: 1234567.8 gives "***
        ''' One Million Two Hundred Thirty Four Thousand Five Hundred Sixty Seven and 80/100 Dollars
        ''' ***"; amounts above 999,999,999.99 return "Error".
        ''' </summary>
        Public Shared Function NumberToText(inputNumber As Decimal) As String
            'Returns inputNumber as Text in form "*** One Hundred Five and 19/100 Dollars ***"
            Dim words As String = String.Empty
            Dim amountText As String = String.Empty
            Dim Counter As Integer
            Dim Remainder As Integer
            If Convert.ToDouble(inputNumber) <= 999999999.99 Then
                ' Uses the implicit Decimal-to-String conversion; digits beyond two decimals are
                ' then cut, not rounded, so 12.349 becomes 12.34.
                amountText = inputNumber
                If Not amountText.Contains(".") Then amountText = amountText & ".00"
                While amountText.Length - amountText.IndexOf(".") > 3
                    amountText = amountText.Substring(0, amountText.Length - 1)
                End While
                inputNumber = CDec(amountText)
                ' Zero-padding to nine integer digits puts the millions, thousands and units
                ' groups at fixed positions 0, 3 and 6, and the cents at 10 and 11.
                amountText = inputNumber.ToString("000000000.00")
                For Counter = 1 To 7 Step 3
                    ' The three-digit group is converted implicitly to Integer; a group of "000"
                    ' adds nothing, so 5,000,120 gets no "Thousand".
                    Remainder = amountText.Substring(Counter - 1, 3)
                    If Remainder > 0 Then
                        'Find the largest digit in the next set of three
                        If Remainder > 99 Then
                            words = words & Choose((Remainder \ 100), "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine") & " Hundred "
                            Remainder = Remainder - (Remainder \ 100 * 100)
                        End If
                        Select Case Remainder
                            Case 1 To 9
                                'Units
                                words = words & Choose(Remainder, "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine")
                            Case 10 To 19
                                'Teens
                                words = words & Choose(Remainder - 9, "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen")
                            ' Choose is 1-based: Remainder \ 10 from 2 to 9 selects Twenty through
                            ' Ninety, and the units digit plus one selects a word with a leading
                            ' space or nothing. Example: 42 gives "Forty" and then " Two".
                            Case 20 To 99
                                'Tens
                                words = words & Choose((Remainder \ 10), "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety")
                                words = words & Choose((Remainder - ((Remainder \ 10) * 10)) + 1, "", " One", " Two", " Three", " Four", " Five", " Six", " Seven", " Eight", " Nine")
                        End Select
                        Select Case Counter
                            Case 1
                                words = words & " Million "
                            Case 4
                                words = words & " Thousand "
                        End Select
                    End If
                Next
                ' When all nine integer digits are zero, no words were built, so "Zero" is used;
                ' for example, 0.45 gives "*** Zero and 45/100 Dollars ***".
                If (amountText.Substring(0, 9) = "000000000") Then
                    words = "Zero"
                End If
                amountText = String.Format("*** {0} and {1}/100 Dollars ***", words, amountText.Substring(10, 2))
                ' Joins such as "Hundred " followed by " Thousand " or " and" leave double spaces;
                ' 100.00 first reads "One Hundred  and", which this single pass reduces to one
                ' space.
                amountText = amountText.Replace("  ", " ")
                Return amountText
            Else
                Return "Error"
            End If
        End Function

    End Class
End Namespace
