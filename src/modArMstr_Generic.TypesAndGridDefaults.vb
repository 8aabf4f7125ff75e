' Holds record structures for transactions, judgments and payments, a helper that substitutes a
' default for a missing value, and setup routines for the DataGridView controls on frmMainForm.
' SetFlexGridDefaults gives a grid one font and color scheme. SetTabGrids seeds the empty grids of
' a chosen tab with a starter row dated today with an amount of zero. Option Strict Off allows the
' late-bound string-to-number comparison in NZ.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Partial Module modArMstr_Generic
    ''' <summary>
    ''' Dates and amounts are kept as strings, so callers convert them before doing arithmetic or
    ''' date comparisons.
    ''' </summary>
    Public Structure TransactionInfo
        Public tDate As String
        Public tType As String
        Public tAmount As String
        Public tSortLevel As Integer
        Public tNewMonth As Boolean
    End Structure
    Public Structure JudgmentInfo
        Public jDate As String
        Public jAmount As String
        Public jFrequency As String
        Public jType As String
    End Structure
    Public Structure PaymentInfo
        Public pDate As String
        Public pAmount As String
        Public pType As String
    End Structure

    ''' <summary>
    ''' Returns OutData when inData is Nothing or compares equal to 1, and otherwise returns inData;
    ''' for example, NZ("1","x") gives "x" and NZ("5","x") gives "5".
    ''' </summary>
    Function NZ(ByVal inData As String, ByVal OutData As String) As String
        Try
            ' Under Option Strict Off this converts inData to a number, so text such as "1.0" also
            ' matches, while non-numeric text throws and goes to the Catch.
            If inData = 1 Then
                NZ = OutData
            Else
                If IsNothing(inData) Then
                    NZ = OutData
                Else
                    NZ = inData
                End If
            End If
        Catch ex As Exception
            ' Repeats the Nothing check without the numeric comparison, so non-numeric text such
            ' as "abc" comes back unchanged.
            Try
                If IsNothing(inData) Then
                    NZ = OutData
                Else
                    NZ = inData
                End If
            Catch ex2 As Exception
                NZ = inData
            End Try
        End Try

    End Function
    Sub SetFlexGridDefaults(ByVal FlexGrid As DataGridView)

        Dim i As Integer

        ' One point size is shared by the header font, the cell font and the grid font.
        i = 10

        With FlexGrid.ColumnHeadersDefaultCellStyle
            .BackColor = SystemColors.Window
            .ForeColor = Color.FromArgb(255, 0, 0, 192)
            .SelectionBackColor = SystemColors.Highlight
            .SelectionForeColor = SystemColors.HighlightText
            .Font = New Font("Arial", i)
            .WrapMode = DataGridViewTriState.NotSet
            .Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With FlexGrid.DefaultCellStyle
            .BackColor = SystemColors.Window
            .ForeColor = Color.FromArgb(255, 0, 0, 192)
            .SelectionBackColor = SystemColors.Highlight
            .SelectionForeColor = SystemColors.HighlightText
            .Font = New Font("Arial", i)
            .WrapMode = DataGridViewTriState.NotSet
            .Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' The grid's own Font is set as well, and Refresh repaints the grid so the new styles show
        ' at once.
        FlexGrid.Font = New Font("Arial", i)
        FlexGrid.Refresh()

    End Sub
    ''' <summary>
    ''' A value of 1 seeds the four obligation grids, and a value of 2 seeds the payment, regular
    ''' payment and adjustment grids; any other value does nothing. Only grids with no rows get a
    ''' row, so existing entries are never overwritten.
    ''' </summary>
    Sub SetTabGrids(ByVal nGridTab As Short)

        If nGridTab = 1 Then
            With frmMainForm
                If .flexchildsupport.Rows.Count = 0 Then
                    .flexchildsupport.Rows.Add()
                    ' Cells 1 to 3 hold the date, the amount and the frequency, and cell 0 is left
                    ' unset; the date uses the current culture's short date format.
                    .flexchildsupport.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .flexchildsupport.Rows(0).Cells(2).Value = 0
                    .flexchildsupport.Rows(0).Cells(3).Value = "Monthly"
                End If

                If .flexMSO.Rows.Count = 0 Then
                    .flexMSO.Rows.Add()
                    .flexMSO.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .flexMSO.Rows(0).Cells(2).Value = 0
                    .flexMSO.Rows(0).Cells(3).Value = "Monthly"
                End If

                If .flexDSO.Rows.Count = 0 Then
                    .flexDSO.Rows.Add()
                    .flexDSO.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .flexDSO.Rows(0).Cells(2).Value = 0
                    .flexDSO.Rows(0).Cells(3).Value = "Monthly"
                End If

                If .FlexAlimony.Rows.Count = 0 Then
                    .FlexAlimony.Rows.Add()
                    .FlexAlimony.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .FlexAlimony.Rows(0).Cells(2).Value = 0
                    .FlexAlimony.Rows(0).Cells(3).Value = "Monthly"
                End If

            End With


        ElseIf nGridTab = 2 Then
            With frmMainForm

                ' The one-off payment grid gets only a date and an amount, with no frequency cell.
                If .FlexPayment.Rows.Count = 0 Then
                    .FlexPayment.Rows.Add()
                    .FlexPayment.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .FlexPayment.Rows(0).Cells(2).Value = 0
                End If

                If .FlexRegPayment.Rows.Count = 0 Then
                    .FlexRegPayment.Rows.Add()
                    .FlexRegPayment.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .FlexRegPayment.Rows(0).Cells(2).Value = 0
                    .FlexRegPayment.Rows(0).Cells(3).Value = "Monthly"
                End If

                If .FlexAdjustment.Rows.Count = 0 Then
                    .FlexAdjustment.Rows.Add()
                    .FlexAdjustment.Rows(0).Cells(1).Value = FormatDateTime(Now, DateFormat.ShortDate)
                    .FlexAdjustment.Rows(0).Cells(2).Value = 0
                    ' The third cell holds the label "Adjustment" instead of a frequency.
                    .FlexAdjustment.Rows(0).Cells(3).Value = "Adjustment"
                End If

            End With

        End If

    End Sub
End Module
