' Stand-in for VCF150, the spreadsheet control (an ActiveX control, not to be had here). The
' workbook work is handed on to NPOI: reading the rules workbook, selections, cell entry, defined
' names, copy and paste, formulas and recalculation. The visible control is a plain renderer that
' paints the cell text of its view; the printer is a device, so FilePrint writes the print area's
' text, with its header and footer, to the file PrintFile names.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace VCF150

    Public Enum F1ClearTypeConstants
        F1ClearAll = 1
        F1ClearFormats = 2
        F1ClearValues = 3
    End Enum

    <Flags()> Public Enum F1ShiftTypeConstants
        F1ShiftRows = 2
        F1FixupAppend = &H100
    End Enum

    Public Enum F1ShowTabsConstants
        F1TabsOff = 0
        F1ShowTabsNone = 0
        F1TabsBottom = 1
    End Enum

    Public Class F1CellFormat
        Public Property PatternFG As UInt32
        Public Property PatternBG As UInt32
        Public Property PatternStyle As Integer
    End Class

    Public Class F1Range
        Public StartRow, StartCol, EndRow, EndCol As Integer
    End Class

    ' The workbook itself, shared by every view attached to it.
    Friend Class F1BookData
        Public Workbook As IWorkbook = NewWorkbook()
        Public Evaluator As IFormulaEvaluator
        Public ReadOnly Styles As New Dictionary(Of String, ICellStyle)

        Public Shared Function NewWorkbook() As IWorkbook
            Dim wb As New XSSFWorkbook()
            wb.CreateSheet("Sheet1")
            Return wb
        End Function
    End Class

    ' What EditCopy took: each cell's offset, value, formula and style.
    Friend Class F1ClipCell
        Public Row, Col As Integer
        Public Formula As String
        Public Value As Object
        Public Style As ICellStyle
        Public IsDate As Boolean
    End Class

    Friend Class F1Clip
        Public Workbook As IWorkbook
        Public Rows, Cols As Integer
        Public ReadOnly Cells As New List(Of F1ClipCell)
    End Class

    Public Class F1Book
        Inherits Control

        Public Shared ReadOnly PrintFile As String = Path.Combine(Path.GetTempPath(), "AM_printer.txt")
        Private Shared ReadOnly Titles As New Dictionary(Of String, F1Book)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly SheetHandles As New List(Of ISheet)
        Private Shared Clip As F1Clip
        Private Shared ReadOnly RefPattern As New Regex("(""[^""]*"")|(?<![A-Za-z0-9_.$])(\$?)([A-Za-z]{1,3})(\$?)(\d+)(?![A-Za-z0-9_(])")
        Private Shared ReadOnly DatePattern As New Regex("^\d{1,2}/\d{1,2}/\d{2,4}$")

        Private mBook As New F1BookData()
        Private mSheet As Integer = 1
        Private mSel As New F1Range With {.StartRow = 1, .StartCol = 1, .EndRow = 1, .EndCol = 1}
        Private mTitle As String = ""
        Private mViewScale As Short = 100
        Private mTopRow As Integer
        Private mPrintArea As String = ""

        Public Event SelChange As EventHandler

        Public Property DoSelChange As Boolean = True
        Public Property Modified As Boolean
        Public Property Repaint As Boolean = True
        ''' <summary>
        ''' EnableProtection, ShowColHeading, ShowRowHeading, ShowTabs, ShowEditBar and
        ''' ScrollToLastRC are only stored in this stub. The painter draws no headings, tabs or edit
        ''' bar, and protection blocks no entry, unlike the control, where these change the display
        ''' and editing.
        ''' </summary>
        Public Property EnableProtection As Boolean
        Public Property ShowGridLines As Boolean = True
        Public Property ShowColHeading As Boolean
        Public Property ShowRowHeading As Boolean
        Public Property ShowTabs As F1ShowTabsConstants
        Public Property ShowEditBar As Boolean
        Public Property ScrollToLastRC As Boolean
        Public Property MinRow As Integer = 1
        Public Property MaxRow As Integer
        Public Property MinCol As Integer = 1
        Public Property MaxCol As Integer
        ''' <summary>
        ''' PrintLandscape, the margins, PrintTitles and PrintScale are kept but FilePrint reads
        ''' none of them. The control applies them to the printed page.
        ''' </summary>
        Public Property PrintLandscape As Boolean
        Public Property PrintHeader As String = ""
        Public Property PrintFooter As String = ""
        Public Property PrintHeaderMargin As Double
        Public Property PrintFooterMargin As Double
        Public Property PrintTopMargin As Double
        Public Property PrintBottomMargin As Double
        Public Property PrintLeftMargin As Double
        Public Property PrintRightMargin As Double
        Public Property PrintTitles As String = ""
        Public Property PrintScale As Integer = 100

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        '---------------------------------------------------------------- workbook and views
        Public Property Title As String
            Get
                Return mTitle
            End Get
            Set(ByVal value As String)
                mTitle = value
                Titles(value) = Me
            End Set
        End Property

        ''' <summary>Shares the workbook of the book with this title.</summary>
        Public Sub Attach(ByVal sTitle As String)
            mBook = Titles(sTitle).mBook
        End Sub

        Public Sub Read(ByVal sFileName As String, ByRef nError As Short)
            Using fs As New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                mBook.Workbook = New XSSFWorkbook(fs)
            End Using
            mBook.Styles.Clear()
            Changed()
            mSheet = 1
            nError = 0
        End Sub

        Public Property Sheet As Integer
            Get
                Return mSheet
            End Get
            Set(ByVal value As Integer)
                If value < 1 OrElse value > mBook.Workbook.NumberOfSheets Then Throw New ArgumentOutOfRangeException("Sheet")
                mSheet = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property ActiveSheet As ISheet
            Get
                Return mBook.Workbook.GetSheetAt(mSheet - 1)
            End Get
        End Property

        ''' <summary>A handle to the active sheet, for CopyRange.</summary>
        Public Function SS() As Integer
            SheetHandles.Add(ActiveSheet)
            Return SheetHandles.Count - 1
        End Function

        ''' <summary>The last row that holds a cell; a row whose cells were cleared away does not count.</summary>
        Public ReadOnly Property LastRow As Integer
            Get
                For r As Integer = ActiveSheet.LastRowNum To 0 Step -1
                    If ActiveSheet.GetRow(r)?.PhysicalNumberOfCells > 0 Then Return r + 1
                Next
                Return 0
            End Get
        End Property

        Public ReadOnly Property LastCol As Integer
            Get
                Dim n As Integer
                For Each r As IRow In ActiveSheet
                    n = Math.Max(n, CInt(r.LastCellNum))
                Next
                Return n
            End Get
        End Property

        '---------------------------------------------------------------- selection
        Public Property Selection As String
            Get
                Return Address(mSel.StartRow, mSel.StartCol) & If(mSel.EndRow <> mSel.StartRow OrElse mSel.EndCol <> mSel.StartCol, ":" & Address(mSel.EndRow, mSel.EndCol), "")
            End Get
            Set(ByVal value As String)
                Dim iSheet As Integer
                Dim rng As F1Range = ParseArea(value, iSheet)
                mSheet = iSheet
                SetSelection(rng.StartRow, rng.StartCol, rng.EndRow, rng.EndCol)
            End Set
        End Property

        Public ReadOnly Property SelStartRow As Integer
            Get
                Return mSel.StartRow
            End Get
        End Property

        Public ReadOnly Property SelEndRow As Integer
            Get
                Return mSel.EndRow
            End Get
        End Property

        Public ReadOnly Property SelectionEx(ByVal nIndex As Integer) As F1Range
            Get
                ' nIndex is ignored and the single selection is always returned. The control can
                ' hold a multiple selection and returns the range asked for.
                Return mSel
            End Get
        End Property

        Public Sub SetSelection(ByVal nRow1 As Integer, ByVal nCol1 As Integer, ByVal nRow2 As Integer, ByVal nCol2 As Integer)
            mSel = New F1Range With {.StartRow = nRow1, .StartCol = nCol1, .EndRow = nRow2, .EndCol = nCol2}
            Invalidate()
            If DoSelChange Then RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Public Sub SetActiveCell(ByVal nRow As Integer, ByVal nCol As Integer)
            SetSelection(nRow, nCol, nRow, nCol)
        End Sub

        Public Sub ShowActiveCell()
            ' This only scrolls the painted view back to MinRow rather than bringing the active
            ' cell into view as the control does, so an active cell far down stays off screen.
            mTopRow = 0
            Invalidate()
        End Sub

        ''' <summary>Finds a cell whose text is sWhat (any case) in the given sheet and range, selects
        ''' it and sets nFound to 1; 0 when there is none.</summary>
        Public Sub Find(ByVal sWhat As String, ByVal nSheet As Integer, ByVal nRow1 As Integer, ByVal nCol1 As Integer, ByVal nRow2 As Integer, ByVal nCol2 As Integer, ByVal nFlags As Integer, ByRef nFound As Integer)
            ' nFlags is ignored here, and a match is always the whole trimmed cell text compared
            ' without case. Setting Sheet also makes nSheet the active sheet even when nothing is
            ' found.
            nFound = 0
            Sheet = nSheet
            For r As Integer = Math.Max(1, nRow1) To nRow2
                For c As Integer = Math.Max(1, nCol1) To nCol2
                    If String.Equals(CellTextRC(r, c).Trim(), sWhat, StringComparison.OrdinalIgnoreCase) Then
                        nFound = 1
                        SetActiveCell(r, c)
                        Return
                    End If
                Next
            Next
        End Sub

        '---------------------------------------------------------------- cell values
        Public Property Entry As String
            Get
                Dim cell As ICell = GetCell(mSel.StartRow, mSel.StartCol, False)
                If cell IsNot Nothing AndAlso cell.CellType = CellType.Formula Then Return "=" & cell.CellFormula
                Return CellTextRC(mSel.StartRow, mSel.StartCol)
            End Get
            Set(ByVal value As String)
                PutEntry(mSel.StartRow, mSel.StartCol, value)
            End Set
        End Property

        Public Property CtlText As String
            Get
                Return CellTextRC(mSel.StartRow, mSel.StartCol)
            End Get
            Set(ByVal value As String)
                PutEntry(mSel.StartRow, mSel.StartCol, value)
            End Set
        End Property

        Public Property Number As Double
            Get
                Dim cell As ICell = GetCell(mSel.StartRow, mSel.StartCol, False)
                If cell Is Nothing Then Return 0
                If cell.CellType = CellType.Formula Then Return Evaluator.Evaluate(cell).NumberValue
                Return cell.NumericCellValue
            End Get
            Set(ByVal value As Double)
                PutNumber(mSel.StartRow, mSel.StartCol, value)
            End Set
        End Property

        Public Property Formula As String
            Get
                Dim cell As ICell = GetCell(mSel.StartRow, mSel.StartCol, False)
                If cell IsNot Nothing AndAlso cell.CellType = CellType.Formula Then Return cell.CellFormula
                Return CellTextRC(mSel.StartRow, mSel.StartCol)
            End Get
            Set(ByVal value As String)
                Dim sFormula As String = If(value, "").TrimStart("="c)
                If sFormula = "" Then
                    GetCell(mSel.StartRow, mSel.StartCol, True).SetBlank()
                Else
                    GetCell(mSel.StartRow, mSel.StartCol, True).SetCellFormula(sFormula)
                End If
                Changed()
            End Set
        End Property

        Public Property TextRC(ByVal nRow As Integer, ByVal nCol As Integer) As String
            Get
                Return CellTextRC(nRow, nCol)
            End Get
            Set(ByVal value As String)
                PutEntry(nRow, nCol, value)
            End Set
        End Property

        Public Property EntryRC(ByVal nRow As Integer, ByVal nCol As Integer) As String
            Get
                Return CellTextRC(nRow, nCol)
            End Get
            Set(ByVal value As String)
                PutEntry(nRow, nCol, value)
            End Set
        End Property

        Public Property NumberRC(ByVal nRow As Integer, ByVal nCol As Integer) As Double
            Get
                Dim cell As ICell = GetCell(nRow, nCol, False)
                Return If(cell Is Nothing, 0, cell.NumericCellValue)
            End Get
            Set(ByVal value As Double)
                PutNumber(nRow, nCol, value)
            End Set
        End Property

        ''' <summary>Recalculates every formula of the workbook and keeps the results.</summary>
        Public Sub Recalc()
            mBook.Evaluator = Nothing
            For Each sh As ISheet In mBook.Workbook
                For Each r As IRow In sh
                    For Each cell As ICell In r
                        If cell.CellType = CellType.Formula Then
                            Try
                                Evaluator.EvaluateFormulaCell(cell)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            Next
            Invalidate()
        End Sub

        '---------------------------------------------------------------- defined names
        Public Property DefinedName(ByVal sName As String) As String
            Get
                Dim oName As IName = FindName(sName)
                Return If(oName Is Nothing, "", oName.RefersToFormula)
            End Get
            Set(ByVal value As String)
                Dim oName As IName = FindName(sName)
                If oName Is Nothing Then
                    oName = mBook.Workbook.CreateName()
                    oName.NameName = sName
                End If
                oName.RefersToFormula = value.TrimStart("="c)
                Changed()
            End Set
        End Property

        Public Sub DeleteDefinedName(ByVal sName As String)
            Dim oName As IName = FindName(sName)
            If oName IsNot Nothing Then mBook.Workbook.RemoveName(oName)
        End Sub

        Public ReadOnly Property DefinedNameCount As Integer
            Get
                Return GlobalNames().Count
            End Get
        End Property

        Public ReadOnly Property DefinedNameByIndex(ByVal nIndex As Integer) As String
            Get
                Return GlobalNames()(nIndex - 1).NameName
            End Get
        End Property

        Private Function GlobalNames() As List(Of IName)
            Dim lst As New List(Of IName)
            For Each oName As IName In mBook.Workbook.GetAllNames()
                If oName.SheetIndex < 0 Then lst.Add(oName)
            Next
            Return lst
        End Function

        Private Function FindName(ByVal sName As String) As IName
            For Each oName As IName In GlobalNames()
                If String.Equals(oName.NameName, sName, StringComparison.OrdinalIgnoreCase) Then Return oName
            Next
            Return Nothing
        End Function

        '---------------------------------------------------------------- editing
        Public Sub ClearClipboard()
            Clip = Nothing
        End Sub

        Public Sub EditCopy()
            Clip = New F1Clip With {.Workbook = mBook.Workbook, .Rows = mSel.EndRow - mSel.StartRow + 1, .Cols = mSel.EndCol - mSel.StartCol + 1}
            For r As Integer = mSel.StartRow To mSel.EndRow
                For c As Integer = mSel.StartCol To mSel.EndCol
                    Dim cell As ICell = GetCell(r, c, False)
                    Dim cc As New F1ClipCell With {.Row = r, .Col = c}
                    If cell IsNot Nothing Then
                        cc.Style = cell.CellStyle
                        cc.IsDate = IsDateCell(cell)
                        If cell.CellType = CellType.Formula Then cc.Formula = cell.CellFormula
                        cc.Value = CellValue(cell)
                    End If
                    Clip.Cells.Add(cc)
                Next
            Next
        End Sub

        Public Sub EditPaste()
            PasteClip(mSel.StartRow, mSel.StartCol, False)
        End Sub

        Public Sub EditPasteValues()
            PasteClip(mSel.StartRow, mSel.StartCol, True)
        End Sub

        ''' <summary>Inserts the copied rows at the selection, shifting the rows below down.</summary>
        Public Sub EditInsert(ByVal nFlags As F1ShiftTypeConstants)
            Dim sh As ISheet = ActiveSheet
            If sh.PhysicalNumberOfRows > 0 AndAlso sh.LastRowNum >= mSel.StartRow - 1 Then
                sh.ShiftRows(mSel.StartRow - 1, sh.LastRowNum, Clip.Rows)
            End If
            PasteClip(mSel.StartRow, mSel.StartCol, False)
        End Sub

        ''' <summary>Fills the first row of the selection down through the rest; relative references
        ''' move with the row.</summary>
        Public Sub EditCopyDown()
            For c As Integer = mSel.StartCol To mSel.EndCol
                Dim src As ICell = GetCell(mSel.StartRow, c, False)
                For r As Integer = mSel.StartRow + 1 To mSel.EndRow
                    Dim dst As ICell = GetCell(r, c, True)
                    If src Is Nothing Then
                        dst.SetBlank()
                        Continue For
                    End If
                    dst.CellStyle = src.CellStyle
                    If src.CellType = CellType.Formula Then
                        dst.SetCellFormula(ShiftFormula(src.CellFormula, r - mSel.StartRow, 0))
                    Else
                        PutValue(dst, CellValue(src))
                    End If
                Next
            Next
            Changed()
        End Sub

        Public Sub EditClear(ByVal nType As F1ClearTypeConstants)
            ClearRange(mSel.StartRow, mSel.StartCol, mSel.EndRow, mSel.EndCol, nType)
        End Sub

        ''' <summary>Clears a range; columns of -1 mean whole rows.</summary>
        Public Sub ClearRange(ByVal nRow1 As Integer, ByVal nCol1 As Integer, ByVal nRow2 As Integer, ByVal nCol2 As Integer, ByVal nType As F1ClearTypeConstants)
            Dim sh As ISheet = ActiveSheet
            For r As Integer = nRow1 To nRow2
                Dim row As IRow = sh.GetRow(r - 1)
                If row Is Nothing Then Continue For
                Dim cells As New List(Of ICell)
                For Each cell As ICell In row
                    If nCol1 = -1 OrElse (cell.ColumnIndex + 1 >= nCol1 AndAlso cell.ColumnIndex + 1 <= nCol2) Then cells.Add(cell)
                Next
                For Each cell As ICell In cells
                    Select Case nType
                        Case F1ClearTypeConstants.F1ClearAll : row.RemoveCell(cell)
                        Case F1ClearTypeConstants.F1ClearValues : cell.SetBlank()
                        Case Else : cell.CellStyle = mBook.Workbook.GetCellStyleAt(0)
                    End Select
                Next
            Next
            Changed()
        End Sub

        ''' <summary>Copies the values (not the formats) of a range of another sheet, a handle from SS,
        ''' into this one.</summary>
        Public Sub CopyRange(ByVal nDstRow1 As Integer, ByVal nDstCol1 As Integer, ByVal nDstRow2 As Integer, ByVal nDstCol2 As Integer, ByVal hSrcSheet As Integer, ByVal nSrcRow1 As Integer, ByVal nSrcCol1 As Integer, ByVal nSrcRow2 As Integer, ByVal nSrcCol2 As Integer)
            Dim src As ISheet = SheetHandles(hSrcSheet)
            For r As Integer = 0 To Math.Min(nDstRow2 - nDstRow1, nSrcRow2 - nSrcRow1)
                For c As Integer = 0 To Math.Min(nDstCol2 - nDstCol1, nSrcCol2 - nSrcCol1)
                    Dim srcCell As ICell = src.GetRow(nSrcRow1 + r - 1)?.GetCell(nSrcCol1 + c - 1)
                    Dim dst As ICell = GetCell(nDstRow1 + r, nDstCol1 + c, True)
                    If srcCell Is Nothing Then
                        dst.SetBlank()
                    Else
                        PutValue(dst, CellValue(srcCell))
                    End If
                Next
            Next
            Changed()
        End Sub

        '---------------------------------------------------------------- formats
        Public Function CreateNewCellFormat() As F1CellFormat
            Return New F1CellFormat()
        End Function

        Public Sub SetCellFormat(ByVal oFormat As F1CellFormat)
            ForEachSelected(Sub(cell) cell.CellStyle = CachedStyle(cell.CellStyle, "fill" & oFormat.PatternStyle & "/" & oFormat.PatternFG,
                Sub(st)
                    If oFormat.PatternStyle = 0 Then
                        st.FillPattern = FillPattern.NoFill
                    Else
                        Dim c As Color = ColorTranslator.FromOle(CInt(oFormat.PatternFG And &HFFFFFFUI))
                        DirectCast(st, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(New Byte() {c.R, c.G, c.B}))
                        st.FillPattern = FillPattern.SolidForeground
                    End If
                End Sub))
        End Sub

        ''' <summary>Horizontal 1 general, 2 left, 3 centre, 4 right; vertical 1 top, 2 centre, 3 bottom.</summary>
        Public Sub SetAlignment(ByVal nHAlign As Integer, ByVal bWordWrap As Boolean, ByVal nVAlign As Integer, ByVal nOrientation As Integer)
            ' nOrientation is not applied, so text is never rotated as the control would rotate
            ' it. Alignment values outside the ranges are clamped: an nHAlign of 9 becomes 4,
            ' giving Right.
            ForEachSelected(Sub(cell) cell.CellStyle = CachedStyle(cell.CellStyle, "align" & nHAlign & bWordWrap & nVAlign,
                Sub(st)
                    st.Alignment = New HorizontalAlignment() {HorizontalAlignment.General, HorizontalAlignment.General, HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}(Math.Max(0, Math.Min(4, nHAlign)))
                    st.VerticalAlignment = New VerticalAlignment() {VerticalAlignment.Bottom, VerticalAlignment.Top, VerticalAlignment.Center, VerticalAlignment.Bottom}(Math.Max(0, Math.Min(3, nVAlign)))
                    st.WrapText = bWordWrap
                End Sub))
        End Sub

        Public Property ColHidden(ByVal nCol As Integer) As Boolean
            Get
                Return ActiveSheet.IsColumnHidden(nCol - 1)
            End Get
            Set(ByVal value As Boolean)
                ActiveSheet.SetColumnHidden(nCol - 1, value)
                Invalidate()
            End Set
        End Property

        ''' <summary>The locked and hidden flags of the active cell.</summary>
        Public Sub GetProtection(ByRef bLocked As Boolean, ByRef bHidden As Boolean)
            Dim cell As ICell = GetCell(mSel.StartRow, mSel.StartCol, False)
            Dim st As ICellStyle = If(cell Is Nothing, mBook.Workbook.GetCellStyleAt(0), cell.CellStyle)
            bLocked = st.IsLocked
            bHidden = st.IsHidden
        End Sub

        '---------------------------------------------------------------- view
        Public Property ViewScale As Short
            Get
                Return mViewScale
            End Get
            Set(ByVal value As Short)
                mViewScale = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            mTopRow = Math.Max(0, mTopRow - Math.Sign(e.Delta) * 3)
            Invalidate()
            MyBase.OnMouseWheel(e)
        End Sub

        ''' <summary>
        ''' Neither the selection nor row and column headings are drawn; only fills, cell text and
        ''' grid lines appear, unlike the control's display.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not Repaint Then Return
            Dim sh As ISheet = ActiveSheet
            Dim dScale As Double = mViewScale / 100.0
            Dim nLastRow As Integer = If(MaxRow > 0, MaxRow, LastRow)
            Dim nLastCol As Integer = If(MaxCol > 0, MaxCol, LastCol)
            Using oFont As New Font("Arial", CSng(Math.Max(1, 8 * dScale)))
                Dim y As Integer = 0
                For r As Integer = MinRow + mTopRow To nLastRow
                    If y > Height Then Exit For
                    Dim row As IRow = sh.GetRow(r - 1)
                    Dim h As Integer = CInt(If(row Is Nothing, sh.DefaultRowHeightInPoints, row.HeightInPoints) * 96 / 72 * dScale)
                    Dim x As Integer = 0
                    For c As Integer = MinCol To nLastCol
                        If sh.IsColumnHidden(c - 1) Then Continue For
                        Dim w As Integer = CInt(sh.GetColumnWidthInPixels(c - 1) * dScale)
                        Dim rc As New Rectangle(x, y, w, h)
                        Dim cell As ICell = row?.GetCell(c - 1)
                        If cell IsNot Nothing Then
                            Dim fill As XSSFColor = DirectCast(cell.CellStyle, XSSFCellStyle).FillForegroundXSSFColor
                            If cell.CellStyle.FillPattern = FillPattern.SolidForeground AndAlso fill IsNot Nothing AndAlso fill.RGB IsNot Nothing Then
                                Using b As New SolidBrush(Color.FromArgb(fill.RGB(0), fill.RGB(1), fill.RGB(2)))
                                    e.Graphics.FillRectangle(b, rc)
                                End Using
                            End If
                            ' Text runs on into an empty cell beside it, as a spreadsheet shows it.
                            Dim rcText As Rectangle = If(cell.CellType = CellType.String AndAlso CellTextRC(r, c + 1) = "", New Rectangle(x, y, Math.Max(w, Width - x), h), rc)
                            TextRenderer.DrawText(e.Graphics, CellTextRC(r, c), oFont, rcText, Color.Black, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
                        End If
                        If ShowGridLines Then e.Graphics.DrawRectangle(Pens.LightGray, rc)
                        x += w
                    Next
                    y += h
                Next
            End Using
        End Sub

        '---------------------------------------------------------------- printing
        Public Sub SetPrintAreaFromSelection()
            mPrintArea = mBook.Workbook.GetSheetName(mSheet - 1) & "!" & Selection
        End Sub

        Public Sub SetPrintTitlesFromSelection()
            PrintTitles = Selection
        End Sub

        Public Sub SetPrintScale(ByVal nScale As Integer, ByVal bFitToPage As Boolean, ByVal nPagesWide As Integer, ByVal nPagesHigh As Integer)
            ' Only nScale is kept; bFitToPage, nPagesWide and nPagesHigh are ignored, whereas the
            ' control can fit the print to that many pages.
            PrintScale = nScale
        End Sub

        ''' <summary>The printer is a device: there is no setup to show.</summary>
        Public Sub FilePrintSetupDlg()
            ' A message box naming PrintFile stands in for the control's printer setup dialog; no
            ' setting is changed.
            MsgBox("Printing goes to " & PrintFile, MsgBoxStyle.Information, "Printer")
        End Sub

        ''' <summary>Writes the print area's visible cells, with the print header and footer, to PrintFile.</summary>
        Public Sub FilePrint(ByVal bShowPrintDlg As Boolean)
            ' bShowPrintDlg is ignored, so no print dialog is ever shown. Nothing goes to a
            ' printer: the text is written to PrintFile, and each call overwrites the last.
            Dim iSheet As Integer
            Dim rng As F1Range = ParseArea(mPrintArea, iSheet)
            Dim sh As ISheet = mBook.Workbook.GetSheetAt(iSheet - 1)
            Dim sb As New StringBuilder()
            sb.AppendLine(PrintHeader)
            For r As Integer = rng.StartRow To rng.EndRow
                Dim cells As New List(Of String)
                For c As Integer = rng.StartCol To rng.EndCol
                    If Not sh.IsColumnHidden(c - 1) Then cells.Add(CellText(sh.GetRow(r - 1)?.GetCell(c - 1)))
                Next
                sb.AppendLine(String.Join(vbTab, cells).TrimEnd())
            Next
            sb.AppendLine(PrintFooter)
            File.WriteAllText(PrintFile, sb.ToString())
        End Sub

        Public Function ErrorNumberToText(ByVal nError As Integer) As String
            ' Every error number gives the same generic text with the number appended, unlike the
            ' control, which describes the error.
            Return "Spreadsheet error " & nError
        End Function

        '---------------------------------------------------------------- helpers
        Private ReadOnly Property Evaluator As IFormulaEvaluator
            Get
                If mBook.Evaluator Is Nothing Then mBook.Evaluator = mBook.Workbook.GetCreationHelper().CreateFormulaEvaluator()
                Return mBook.Evaluator
            End Get
        End Property

        Private Sub Changed()
            mBook.Evaluator = Nothing
            Invalidate()
        End Sub

        Private Function GetCell(ByVal nRow As Integer, ByVal nCol As Integer, ByVal bCreate As Boolean) As ICell
            Dim sh As ISheet = ActiveSheet
            Dim row As IRow = sh.GetRow(nRow - 1)
            If row Is Nothing Then
                If Not bCreate Then Return Nothing
                row = sh.CreateRow(nRow - 1)
            End If
            Dim cell As ICell = row.GetCell(nCol - 1)
            If cell Is Nothing AndAlso bCreate Then cell = row.CreateCell(nCol - 1)
            Return cell
        End Function

        Private Function CellTextRC(ByVal nRow As Integer, ByVal nCol As Integer) As String
            Return CellText(GetCell(nRow, nCol, False))
        End Function

        Private Function CellText(ByVal cell As ICell) As String
            If cell Is Nothing Then Return ""
            Try
                Return New DataFormatter().FormatCellValue(cell, Evaluator)
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function IsDateCell(ByVal cell As ICell) As Boolean
            Return (cell.CellType = CellType.Numeric OrElse (cell.CellType = CellType.Formula AndAlso cell.CachedFormulaResultType = CellType.Numeric)) AndAlso DateUtil.IsCellDateFormatted(cell)
        End Function

        ' A cell's value as a Double, String or Boolean; a formula gives its result.
        Private Function CellValue(ByVal cell As ICell) As Object
            Dim nType As CellType = cell.CellType
            If nType = CellType.Formula Then
                Try
                    Dim v As NPOI.SS.UserModel.CellValue = Evaluator.Evaluate(cell)
                    If v Is Nothing Then Return Nothing
                    If v.CellType = CellType.Numeric Then Return v.NumberValue
                    If v.CellType = CellType.Boolean Then Return v.BooleanValue
                    Return v.StringValue
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
            Select Case nType
                Case CellType.Numeric : Return cell.NumericCellValue
                Case CellType.String : Return cell.StringCellValue
                Case CellType.Boolean : Return cell.BooleanCellValue
            End Select
            Return Nothing
        End Function

        Private Sub PutValue(ByVal cell As ICell, ByVal oValue As Object)
            If oValue Is Nothing Then
                cell.SetBlank()
            ElseIf TypeOf oValue Is Double Then
                cell.SetCellValue(CDbl(oValue))
            ElseIf TypeOf oValue Is Boolean Then
                cell.SetCellValue(CBool(oValue))
            Else
                cell.SetCellValue(CStr(oValue))
            End If
        End Sub

        Private Sub PutNumber(ByVal nRow As Integer, ByVal nCol As Integer, ByVal dValue As Double)
            GetCell(nRow, nCol, True).SetCellValue(dValue)
            Changed()
        End Sub

        ''' <summary>Stores text as a user's entry would be taken: "=" starts a formula, numbers and
        ''' m/d/y dates are stored as such, anything else as text.</summary>
        Private Sub PutEntry(ByVal nRow As Integer, ByVal nCol As Integer, ByVal sValue As String)
            Dim cell As ICell = GetCell(nRow, nCol, True)
            Dim s As String = If(sValue, "").Trim()
            If s = "" Then
                cell.SetBlank()
            ElseIf s.StartsWith("=") Then
                cell.SetCellFormula(s.Substring(1))
            ElseIf IsNumeric(s) Then
                cell.SetCellValue(CDbl(s))
            ElseIf DatePattern.IsMatch(s) AndAlso IsDate(s) Then
                cell.SetCellValue(CDate(s).ToOADate())
                cell.CellStyle = DateStyle(cell.CellStyle)
            Else
                cell.SetCellValue(sValue)
            End If
            Changed()
        End Sub

        Private Function DateStyle(ByVal st As ICellStyle) As ICellStyle
            Return CachedStyle(st, "date", Sub(ns) ns.DataFormat = mBook.Workbook.CreateDataFormat().GetFormat("m/d/yyyy"))
        End Function

        Private Function CachedStyle(ByVal st As ICellStyle, ByVal sKey As String, ByVal oChange As Action(Of ICellStyle)) As ICellStyle
            Dim sFullKey As String = st.Index & "|" & sKey
            Dim ns As ICellStyle = Nothing
            If Not mBook.Styles.TryGetValue(sFullKey, ns) Then
                ns = mBook.Workbook.CreateCellStyle()
                ns.CloneStyleFrom(st)
                oChange(ns)
                mBook.Styles(sFullKey) = ns
            End If
            Return ns
        End Function

        Private Sub ForEachSelected(ByVal oAction As Action(Of ICell))
            For r As Integer = mSel.StartRow To mSel.EndRow
                For c As Integer = mSel.StartCol To mSel.EndCol
                    oAction(GetCell(r, c, True))
                Next
            Next
            Invalidate()
        End Sub

        Private Sub PasteClip(ByVal nRow As Integer, ByVal nCol As Integer, ByVal bValuesOnly As Boolean)
            Dim nTopRow As Integer = Clip.Cells(0).Row
            Dim nLeftCol As Integer = Clip.Cells(0).Col
            For Each cc As F1ClipCell In Clip.Cells
                Dim dst As ICell = GetCell(nRow + cc.Row - nTopRow, nCol + cc.Col - nLeftCol, True)
                If cc.Style IsNot Nothing Then
                    If Clip.Workbook Is mBook.Workbook Then
                        dst.CellStyle = cc.Style
                    ElseIf cc.IsDate Then
                        dst.CellStyle = DateStyle(dst.CellStyle)
                    End If
                End If
                If cc.Formula IsNot Nothing AndAlso Not bValuesOnly Then
                    dst.SetCellFormula(ShiftFormula(cc.Formula, dst.RowIndex + 1 - cc.Row, dst.ColumnIndex + 1 - cc.Col))
                Else
                    PutValue(dst, cc.Value)
                End If
            Next
            Changed()
        End Sub

        ''' <summary>Moves the relative cell references of a formula by the given rows and columns.</summary>
        Private Shared Function ShiftFormula(ByVal sFormula As String, ByVal nRows As Integer, ByVal nCols As Integer) As String
            Return RefPattern.Replace(sFormula, Function(m As Match) As String
                                                    If m.Groups(1).Success Then Return m.Value
                                                    Dim sCol As String = m.Groups(3).Value.ToUpperInvariant()
                                                    Dim nRow As Integer = CInt(m.Groups(5).Value)
                                                    If m.Groups(2).Value = "" Then sCol = CellReference.ConvertNumToColString(CellReference.ConvertColStringToIndex(sCol) + nCols)
                                                    If m.Groups(4).Value = "" Then nRow += nRows
                                                    Return m.Groups(2).Value & sCol & m.Groups(4).Value & nRow
                                                End Function)
        End Function

        Private Shared Function Address(ByVal nRow As Integer, ByVal nCol As Integer) As String
            Return "$" & CellReference.ConvertNumToColString(nCol - 1) & "$" & nRow
        End Function

        ''' <summary>Reads "A1", "$B$12", "A7:iv11", "Sheet!A1:K15", a defined name or its text into a range
        ''' and the sheet it is on.</summary>
        Private Function ParseArea(ByVal sText As String, ByRef nSheet As Integer) As F1Range
            Dim s As String = If(sText, "").Trim().TrimStart("="c)
            If s = "" Then Throw New ArgumentException("No range given")
            Dim oName As IName = FindName(s)
            If oName IsNot Nothing Then s = oName.RefersToFormula
            nSheet = mSheet
            Dim nBang As Integer = s.LastIndexOf("!"c)
            If nBang >= 0 Then
                Dim nIndex As Integer = mBook.Workbook.GetSheetIndex(s.Substring(0, nBang).Trim("'"c))
                If nIndex < 0 Then Throw New ArgumentException("No sheet in " & s)
                nSheet = nIndex + 1
                s = s.Substring(nBang + 1)
            End If
            Dim parts() As String = s.ToUpperInvariant().Split(":"c)
            Dim a As New CellReference(parts(0))
            Dim b As New CellReference(parts(parts.Length - 1))
            Return New F1Range With {.StartRow = a.Row + 1, .StartCol = a.Col + 1, .EndRow = b.Row + 1, .EndCol = b.Col + 1}
        End Function
    End Class

    Public Class F1BookView
        Inherits F1Book
    End Class

End Namespace

''' <summary>The get_/set_ call forms of the book's properties with parameters.</summary>
Public Module F1BookCallForms
    <Extension()> Public Function get_TextRC(ByVal oBook As VCF150.F1Book, ByVal nRow As Integer, ByVal nCol As Integer) As String
        Return oBook.TextRC(nRow, nCol)
    End Function

    <Extension()> Public Sub set_TextRC(ByVal oBook As VCF150.F1Book, ByVal nRow As Integer, ByVal nCol As Integer, ByVal sValue As String)
        oBook.TextRC(nRow, nCol) = sValue
    End Sub

    <Extension()> Public Sub set_EntryRC(ByVal oBook As VCF150.F1Book, ByVal nRow As Integer, ByVal nCol As Integer, ByVal sValue As String)
        oBook.EntryRC(nRow, nCol) = sValue
    End Sub

    <Extension()> Public Sub set_NumberRC(ByVal oBook As VCF150.F1Book, ByVal nRow As Integer, ByVal nCol As Integer, ByVal dValue As Double)
        oBook.NumberRC(nRow, nCol) = dValue
    End Sub

    <Extension()> Public Function get_DefinedName(ByVal oBook As VCF150.F1Book, ByVal sName As String) As String
        Return oBook.DefinedName(sName)
    End Function

    <Extension()> Public Sub set_DefinedName(ByVal oBook As VCF150.F1Book, ByVal sName As String, ByVal sValue As String)
        oBook.DefinedName(sName) = sValue
    End Sub

    <Extension()> Public Sub set_ColHidden(ByVal oBook As VCF150.F1Book, ByVal nCol As Integer, ByVal bHidden As Boolean)
        oBook.ColHidden(nCol) = bHidden
    End Sub
End Module
