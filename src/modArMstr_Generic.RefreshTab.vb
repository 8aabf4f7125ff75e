' Brings the main form's tab control into a consistent state for whichever tab is selected,
' reading frmMainForm.SSTab1.SelectedIndex and driving controls on frmMainForm directly.
' refreshTab does the full work for tabs 0 to 3: it sets grid headers and column widths, hides the
' floating editors, calls the SetNARTabs routine for that tab, and toggles DisplayF1Book and
' SNEAKPEEK. For tab 3 it builds the report view through setReportView. ResetGridSize repeats only
' the grid layout for tabs 1 and 2, so it can be run again without the rest of the tab setup.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module modArMstr_Generic
	
    Public Sub refreshTab()
        ' Every call is logged before any work is done, so the log shows the entry even when the
        ' selected index matches no case and nothing else happens.
        Call writeLogItem("Entering refreshTab", False)
        Dim e As Object
        Dim DTemp As String
		
		' Any index outside 0 to 3 falls through the Select with no effect on the form.
		Select Case frmMainForm.SSTab1.SelectedIndex
			Case 0
                ' On tab 0 no grids are set up; focus goes to sNAME after Set0ARTabs has run.
                Call Set0ARTabs()
                frmMainForm.sNAME.Focus()
                ' Tabs 0, 1 and 2 all hide DisplayF1Book and SNEAKPEEK, which only tab 3 shows.
                frmMainForm.DisplayF1Book.Visible = False
                frmMainForm.SNEAKPEEK.Visible = False
			Case 1 'financials
				
				' Column 0 gets an empty header and a fixed width of 100, and columns 1 to 3 share
				' the rest of the grid.
				frmMainForm.FlexAlimony.Columns(0).HeaderText = ""
				frmMainForm.FlexAlimony.Columns(1).HeaderText = "Date"
				frmMainForm.FlexAlimony.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexAlimony.Columns(3).HeaderText = "Frequency"
				
				frmMainForm.flexchildsupport.Columns(0).HeaderText = ""
				frmMainForm.flexchildsupport.Columns(1).HeaderText = "Date"
				frmMainForm.flexchildsupport.Columns(2).HeaderText = "Amount"
                frmMainForm.flexchildsupport.Columns(3).HeaderText = "Frequency"
				
                frmMainForm.FlexAlimony.Visible = True
				frmMainForm.flexchildsupport.Visible = True
				
				frmMainForm.FlexAlimony.Columns(0).Width = 100
				frmMainForm.flexchildsupport.Columns(0).Width = 100

                ' Row heights are reset before the column widths are recalculated below.
                SetAllRowHeights(frmMainForm.FlexAlimony)
                SetAllRowHeights(frmMainForm.flexchildsupport)
				
				' Each width converts the grid's pixel width with PixelsToTwipsX, subtracts a
				' reserve, and splits what is left three ways. This grid reserves 110 where the
				' others reserve 100, so a converted width of 3110 gives (3110 - 110) / 3 = 1000
				' per column.
				frmMainForm.FlexAlimony.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                frmMainForm.FlexAlimony.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                frmMainForm.FlexAlimony.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                ' With the usual 100 reserve, a converted width of 3100 gives (3100 - 100) / 3 =
                ' 1000 for each of columns 1 to 3.
                frmMainForm.flexchildsupport.Columns(1).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
                frmMainForm.flexchildsupport.Columns(2).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
                frmMainForm.flexchildsupport.Columns(3).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
				
                ' The two masked inputs and two combo boxes are hidden whenever this tab is laid
                ' out, so none left visible earlier stays on screen over the grids.
                frmMainForm.GTMaskNum1.Visible = False
                frmMainForm.GTMaskDate1.Visible = False
                frmMainForm.Combo1.Visible = False
                frmMainForm.Combo2.Visible = False
				
                ' Set1ARTabs runs only after the grids have been sized and the editors hidden.
                Call Set1ARTabs()
				
                frmMainForm.DisplayF1Book.Visible = False
                frmMainForm.SNEAKPEEK.Visible = False
			Case 2 'CaseInfo
				
				
				' Tab 2 lays out three grids in turn, each with the same sequence: headers, make
				' visible, column 0 width, then row heights.
				frmMainForm.FlexAdjustment.Columns(0).HeaderText = ""
				frmMainForm.FlexAdjustment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexAdjustment.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexAdjustment.Columns(3).HeaderText = "Adj Type"

                frmMainForm.FlexAdjustment.Visible = True

                frmMainForm.FlexAdjustment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexAdjustment)
				
				' FlexPayment gets headers for columns 0 to 2 only, which is why its width below
				' is split two ways instead of three.
				frmMainForm.FlexPayment.Columns(0).HeaderText = ""
				frmMainForm.FlexPayment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexPayment.Columns(2).HeaderText = "Amount"

                frmMainForm.FlexPayment.Visible = True

                frmMainForm.FlexPayment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexPayment)
				
				frmMainForm.FlexRegPayment.Columns(0).HeaderText = ""
				frmMainForm.FlexRegPayment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexRegPayment.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexRegPayment.Columns(3).HeaderText = "Frequency"

                frmMainForm.FlexRegPayment.Visible = True

                frmMainForm.FlexRegPayment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexRegPayment)
				
                ' With a converted width of 2100, each of FlexPayment's two data columns gets
                ' (2100 - 100) / 2 = 1000.
                frmMainForm.FlexPayment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexPayment.Width) - 100) / 2
                frmMainForm.FlexPayment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexPayment.Width) - 100) / 2
                frmMainForm.FlexAdjustment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexAdjustment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexAdjustment.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
				
                frmMainForm.GTMaskNum1.Visible = False
                frmMainForm.GTMaskDate1.Visible = False
                frmMainForm.Combo1.Visible = False
                frmMainForm.Combo2.Visible = False
				
                ' Set2ARTabs is called last, after all three grids and the hidden editors are
                ' settled.
                Call Set2ARTabs()
				
                frmMainForm.DisplayF1Book.Visible = False
                frmMainForm.SNEAKPEEK.Visible = False
			Case 3
				' The wait cursor stays up through the report build and is reset to Default only
				' on the last line of this case.
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				' Check1 is shown or hidden purely on the result of IsBackDoor, with no other
				' condition.
				If IsBackDoor(e) Then
                    frmMainForm.Check1.Visible = True
                Else
                    frmMainForm.Check1.Visible = False
                End If
				' TBeVALUATION is shown only when gsInstallType equals the text EVALUATION; any
				' other value hides it.
				If gsInstallType = "EVALUATION" Then 
                    frmMainForm.TBeVALUATION.Visible = True
                Else
                    frmMainForm.TBeVALUATION.Visible = False
                End If
                frmMainForm.F1Book1.Visible = False
                ' DoEvents lets pending messages be processed so the hidden F1Book1 and the menu
                ' changes are drawn before the report is built.
                Application.DoEvents()
                ' Clearing and deleting rows is disabled while the report tab is active.
                frmMainForm.MnuClearRow.Enabled = False
                frmMainForm.mnuDelRow.Enabled = False
                System.Windows.Forms.Application.DoEvents()
				DTemp = "ArReport"
                ' The report named ArReport is passed by variable to setReportView, which builds
                ' the view shown in DisplayF1Book.
                setReportView(DTemp)
                frmMainForm.DisplayF1Book.Visible = True
                frmMainForm.SNEAKPEEK.Visible = True
                ' F1Book1 is hidden both before and after setReportView, so it stays hidden even
                ' if that call makes it visible.
                frmMainForm.F1Book1.Visible = False
                System.Windows.Forms.Application.DoEvents()
                ' The selection is moved to cell A1 given as an absolute reference, and focus then
                ' goes to the report display.
                frmMainForm.DisplayF1Book.Selection = "$a$1"

                frmMainForm.DisplayF1Book.Focus()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Select
    End Sub
	
    ''' <summary>
    ''' This repeats the grid layout of tabs 1 and 2 in refreshTab but does not call Set1ARTabs
    ''' or Set2ARTabs. Tabs 0 and 3 are left as they are. A change to headers or widths in one
    ''' routine has to be made in the other as well, or the two layouts will drift apart.
    ''' </summary>
    Public Sub ResetGridSize()
        Call writeLogItem("Entering ResetGridSize", False)
		
		' Only tabs 1 and 2 are handled; any other index does nothing beyond logging.
		Select Case frmMainForm.SSTab1.SelectedIndex
			Case 1 'financials
				
				frmMainForm.FlexAlimony.Columns(0).HeaderText = ""
				frmMainForm.FlexAlimony.Columns(1).HeaderText = "Date"
				frmMainForm.FlexAlimony.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexAlimony.Columns(3).HeaderText = "Frequency"
				
				frmMainForm.flexchildsupport.Columns(0).HeaderText = ""
				frmMainForm.flexchildsupport.Columns(1).HeaderText = "Date"
				frmMainForm.flexchildsupport.Columns(2).HeaderText = "Amount"
                frmMainForm.flexchildsupport.Columns(3).HeaderText = "Frequency"
				
                frmMainForm.FlexAlimony.Visible = True
				frmMainForm.flexchildsupport.Visible = True
				
				frmMainForm.FlexAlimony.Columns(0).Width = 100
				frmMainForm.flexchildsupport.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexAlimony)
                SetAllRowHeights(frmMainForm.flexchildsupport)
				
				' The reserve is 110 here and 100 for flexchildsupport, which matches refreshTab.
				frmMainForm.FlexAlimony.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                frmMainForm.FlexAlimony.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                frmMainForm.FlexAlimony.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexAlimony.Width) - 110) / 3
                frmMainForm.flexchildsupport.Columns(1).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
                frmMainForm.flexchildsupport.Columns(2).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
                frmMainForm.flexchildsupport.Columns(3).Width = (PixelsToTwipsX(frmMainForm.flexchildsupport.Width) - 100) / 3
				
                ' The editors are hidden here as in refreshTab, so calling this routine also
                ' clears them off the financials grids.
                frmMainForm.GTMaskNum1.Visible = False
                frmMainForm.GTMaskDate1.Visible = False
                frmMainForm.Combo1.Visible = False
                frmMainForm.Combo2.Visible = False
				
			Case 2 'CaseInfo
				
				
				frmMainForm.FlexAdjustment.Columns(0).HeaderText = ""
				frmMainForm.FlexAdjustment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexAdjustment.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexAdjustment.Columns(3).HeaderText = "Adj Type"

                frmMainForm.FlexAdjustment.Visible = True

                frmMainForm.FlexAdjustment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexAdjustment)
				
				frmMainForm.FlexPayment.Columns(0).HeaderText = ""
				frmMainForm.FlexPayment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexPayment.Columns(2).HeaderText = "Amount"

                frmMainForm.FlexPayment.Visible = True

                frmMainForm.FlexPayment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexPayment)
				
				frmMainForm.FlexRegPayment.Columns(0).HeaderText = ""
				frmMainForm.FlexRegPayment.Columns(1).HeaderText = "Date"
				frmMainForm.FlexRegPayment.Columns(2).HeaderText = "Amount"
                frmMainForm.FlexRegPayment.Columns(3).HeaderText = "Frequency"

                frmMainForm.FlexRegPayment.Visible = True

                frmMainForm.FlexRegPayment.Columns(0).Width = 100

                SetAllRowHeights(frmMainForm.FlexRegPayment)
				
                ' FlexPayment again splits two ways because only columns 1 and 2 carry data
                ' headers.
                frmMainForm.FlexPayment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexPayment.Width) - 100) / 2
                frmMainForm.FlexPayment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexPayment.Width) - 100) / 2
                frmMainForm.FlexAdjustment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexAdjustment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexAdjustment.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexAdjustment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(1).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(2).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
                frmMainForm.FlexRegPayment.Columns(3).Width = (PixelsToTwipsX(frmMainForm.FlexRegPayment.Width) - 100) / 3
				
                ' These editors are hidden last for the tab 2 grids, which mirrors the order used
                ' in refreshTab.
                frmMainForm.GTMaskNum1.Visible = False
                frmMainForm.GTMaskDate1.Visible = False
                frmMainForm.Combo1.Visible = False
                frmMainForm.Combo2.Visible = False
				
		End Select
	
    End Sub
End Module
