#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports DundasWinChart = Dundas.Charting.WinControl
Imports DundasWinGauge = Dundas.Gauges.WinControl
Imports XtabCtl = Crownwood.Magic.Controls

Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Threading.Thread
Imports System.IO
Imports System.IO.File
Imports System.IO.Directory
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Imports SpreadsheetGear
Imports SpreadsheetGear.Shapes
Imports SpreadsheetGear.Windows.Forms
#End Region

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Events"
#Region "WorkbookView2"
    ''' <summary>
    ''' Keeps the report charts, which float over WorkbookView2 as separate controls, lined up with
    ''' the scrolled sheet. Each chart is shifted from its stored origin (ArrRepChartOrigin_X/Y
    ''' share ArrRepChart's index). Each scrolled column moves a chart 70 px left. Vertically, row 0
    ''' leaves it in place, row 1 lifts it 40 px and each later row adds 17 px, so scroll row 3
    ''' lifts it 40 + 17 * 2 = 74 px. The row 1 branch gives the same 40 px the general formula
    ''' would.
    ''' </summary>
    Private Sub WorkbookView2_Scroll()
        Dim ChartControl As Control
        Dim row As Integer = WorkSheet2.WindowInfo.ActivePane.ScrollRow
        Dim col As Integer = WorkSheet2.WindowInfo.ActivePane.ScrollColumn
        If ArrRepChart Is Nothing Then Exit Sub

        For i As Integer = 0 To ArrRepChart.Count - 1
            ChartControl = ArrRepChart.Item(i)
            If row = 0 Then
                ChartControl.Location = New Point(CInt(ArrRepChartOrigin_X.Item(i)) - 70 * col, CInt(ArrRepChartOrigin_Y.Item(i)))
            ElseIf row = 1 Then
                ChartControl.Location = New Point(CInt(ArrRepChartOrigin_X.Item(i)) - 70 * col, CInt(ArrRepChartOrigin_Y.Item(i)) - 40)
            Else
                ChartControl.Location = New Point(CInt(ArrRepChartOrigin_X.Item(i)) - 70 * col, CInt(ArrRepChartOrigin_Y.Item(i)) - (40 + 17 * (row - 1)))
            End If
        Next
    End Sub
#End Region

#Region "WorkbookView4"
    ''' <summary>
    ''' Applies the same vertical offsets to the KPI charts over WorkbookView4, with origins taken
    ''' by index from ArrKPIChartOrigin_X/Y. The horizontal position always stays at the origin,
    ''' whatever column is scrolled to.
    ''' </summary>
    Private Sub WorkbookView4_Scroll()
        Dim ChartControl As Control
        Dim row As Integer = WorkbookView4.ActiveWorksheet.WindowInfo.ActivePane.ScrollRow
        Dim col As Integer = WorkbookView4.ActiveWorksheet.WindowInfo.ActivePane.ScrollColumn

        If ArrKPIChart Is Nothing Then Exit Sub

        For i As Integer = 0 To ArrKPIChart.Count - 1
            ChartControl = ArrKPIChart.Item(i)
            If row = 0 Then
                ChartControl.Location = New Point(CInt(ArrKPIChartOrigin_X.Item(i)), CInt(ArrKPIChartOrigin_Y.Item(i)))
            ElseIf row = 1 Then
                ChartControl.Location = New Point(CInt(ArrKPIChartOrigin_X.Item(i)), CInt(ArrKPIChartOrigin_Y.Item(i)) - 40)
            Else
                ChartControl.Location = New Point(CInt(ArrKPIChartOrigin_X.Item(i)), CInt(ArrKPIChartOrigin_Y.Item(i)) - (40 + 17 * (row - 1)))
            End If
        Next
    End Sub
#End Region
#End Region

#Region "My code"
#Region "workbook view events"
    Private Sub WorkbookView1_ShapeAction(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShapeActionEventArgs) Handles WorkbookView1.ShapeAction
        ' Only the clicked shape's ID is passed on; ShapeAction decides what the click does.
        ShapeAction(e.Shape.ID)
    End Sub
#End Region

#Region "vertical scroll bar"
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' Scrolling moves the panel up from a top margin of 20, so NewValue 100 gives Y = -80. The
        ' value is kept in GraphPanelY so that a form resize does not lose the offset.
        GraphPanelY = 20 - e.NewValue
        ' Centres the panel horizontally; "/" yields a Double, which is converted to Integer when
        ' the Point is built.
        GraphPanel.Location = New Point((Me.Size.Width - GraphPanel.Size.Width) / 2, GraphPanelY)
    End Sub
#End Region

#Region "form resize"
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Re-centres horizontally after a resize and reuses the stored vertical offset, so the
        ' current scroll position is kept.
        GraphPanel.Location = New Point((Me.Size.Width - GraphPanel.Size.Width) / 2, GraphPanelY)
    End Sub
#End Region

#Region "Help|About"
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim AFormAbout As New frmAbout
        AFormAbout.ShowDialog()
    End Sub
#End Region

#Region "Help|Manual"
    Private Sub HelpManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpManualToolStripMenuItem.Click, HelpToolStripButton.Click
        Try
            ' Process.Start opens the PDF with its associated viewer. A missing file or a missing
            ' file association raises Win32Exception, which is shown together with the file name.
            System.Diagnostics.Process.Start(Application.StartupPath + "\Help\KPI Scorecard Manual.pdf")
        Catch Excp As System.ComponentModel.Win32Exception
            MessageBox.Show(Excp.Message + vbNewLine + "[KPI Scorecard Manual.pdf]", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Help|Quick Start Tutorial"
    Private Sub QuickStartTutorialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickStartTutorialToolStripMenuItem.Click
        Try
            ' Same handling as the manual: a Win32Exception from the shell is reported with the
            ' guide's file name.
            System.Diagnostics.Process.Start(Application.StartupPath + "\Help\KPI Scorecard Quickstart Guide.pdf")
        Catch Excp As System.ComponentModel.Win32Exception
            MessageBox.Show(Excp.Message + vbNewLine + "[KPI Scorecard Quickstart Guide.pdf]", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Generate Report Button"
    ''' <summary>
    ''' Builds the report on WorkSheet2. Each KPI gets a five-row block (caption with period dates,
    ''' actual, target or last year, variance, blank), one column per period from column C, then a
    ''' Total or Average column. Both views are locked so the many cell writes are not redrawn one
    ''' at a time. Finally releases the locks on every exit path, including the early Exit Sub
    ''' returns.
    ''' </summary>
    Private Sub GenReportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenReportButton.Click
        ' Prevent Screen Updating
        WorkbookView1.GetLock()
        WorkbookView2.GetLock()
        Dim col As Long

        Try
            ReportGroupBox.Enabled = False
            ExportGroupBox.Visible = False
            ' Counters are reset so every run starts from the same state; KPIID is set below to
            ' the KPI number of each list item.
            addrowODD = 0
            AddRowEven = 0
            NumberofCharts = 0
            rowpos = 0
            KPIID = 0

            ' Nothing ticked means nothing to report. The group box is re-enabled because it was
            ' disabled just above.
            If KPICheckedListBox.CheckedItems.Count = 0 Then
                MessageBox.Show("You must select at least one KPI.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ReportGroupBox.Enabled = True
                Exit Sub
            End If

            LoadTemplateToSpread()

            ' Protection is lifted so cells can be written; the sheet is protected again with the
            ' same password once the report is finished.
            WorkSheet2.Unprotect("<sheet-password>")
            Dim CaptionText As String
            Dim lastYearRow As Integer
            Dim value As Double
            Dim LastColumnLetters As Object

            WorkSheet2.Cells("A1").Rows.Hidden = False
            WorkSheet2.Cells(0, 0).Value = "Report"

            ' rowpos is the one-based row of a block's caption, while cells are addressed
            ' zero-based, hence the recurring "- 1". The first block uses caption row 4, actual
            ' row 5, second value row 6 and variance row 7.
            rowpos = 4
            reporttype = TypeComboBox.SelectedIndex
            ' Only KPI (0) and Comparison (3) reports have a variance row. C7 (zero-based 6,2)
            ' holds the variance template, which refers to C5 (actual) and C6 (target or last
            ' year). When Setup!H47 is 0 the ratio form is used, otherwise the difference form.
            ' For actual 90 and target 100 these give 90% and -10%. A zero target with a positive
            ' actual gives 100% in both forms.
            If reporttype = 0 Or reporttype = 3 Then
                ' if rego is yes do this
                If workbook.Worksheets("Setup").Cells("H47").Value = 0 Then
                    ' if rego is Yes
                    WorkSheet2.Cells(6, 2).Formula = "=IF(AND(C6=0,C5>0)=TRUE,100%,IF(C6=0,0,IF(C6<0,((C6-C5)/C6)+1,C5/C6)))"
                Else
                    WorkSheet2.Cells(6, 2).Formula = "=IF(AND(C6=0,C5>0)=TRUE,100%,IF(C6<0,((C6-C5)/C6),IF(C6=0,0,(C5/C6)-100%)))"
                End If
            End If

            Dim KPITotalIsChecked As Boolean
            ' Item 0 is KPI Total; while it is ticked, every KPI below it is reported whether
            ' ticked or not.
            If KPICheckedListBox.GetItemChecked(0) Then
                KPITotalIsChecked = True
            Else
                KPITotalIsChecked = False
            End If

            ' Write data into temporary worksheet/spreadsheet
            For ItemIndex = 1 To KPICheckedListBox.Items.Count - 1
                ' The item's KPI number also selects the HistoricalData column: zero-based column
                ' 4 + KPIID, so KPI 1 reads column E.
                If KPICheckedListBox.GetItemChecked(ItemIndex) Or KPITotalIsChecked Then
                    CaptionText = KPICheckedListBox.Items.Item(ItemIndex).ToString
                    KPIID = KPINumbers(ItemIndex - 1)
                    getformat()
                    WorkSheet2.Cells(rowpos - 1, 0).Value = CaptionText
                    WorkSheet2.Cells(rowpos - 1, 0).Select()
                    WorkSheet2.Cells(rowpos - 1, 0).Font.Bold = True
                    Dim selectedstartperiodindex As Integer = StartPeriodComboBox.SelectedIndex
                    Dim selectedendperiodindex As Integer = EndPeriodComboBox.SelectedIndex
                    ' A start period after the end period is pulled back to it. For example, start
                    ' 7 and end 3 become 3 and 3, a one-period report, and the combo box is
                    ' updated to show this.
                    If selectedstartperiodindex > selectedendperiodindex Then
                        selectedstartperiodindex = selectedendperiodindex
                        StartPeriodComboBox.SelectedIndex = selectedstartperiodindex
                    End If
                    SelectedIndexOfStartPeriod = selectedstartperiodindex
                    SelectedIndexOfEndPeriod = selectedendperiodindex

                    ' col is kept one higher than the zero-based column, so the first period lands
                    ' in col - 1 = 2, column C.
                    col = 3
                    For Index = selectedstartperiodindex To selectedendperiodindex
                        ' HistoricalData holds four rows per period: the actual at zero-based row
                        ' 11 + 4 * Index (with its date in column D), and the target on the row
                        ' below. For Index 2 these are rows 19 and 20.
                        WorkSheet2.Cells((rowpos - 1), col - 1).Value = workbook.Worksheets("HistoricalData").Cells(12 + 4 * Index - 1, 3).Value
                        WorkSheet2.Cells((rowpos - 1), col - 1).Select()
                        WorkSheet2.Cells((rowpos - 1), col - 1).NumberFormat = "mmm-yy"
                        WorkSheet2.Cells((rowpos - 1), col - 1).Font.Bold = True
                        Select Case reporttype
                            Case 0 ' KPI report
                                value = workbook.Worksheets("HistoricalData").Cells(12 + 4 * Index - 1, 5 + KPIID - 1).Value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).NumberFormat = formatstring
                                ' The two leading spaces indent the row labels under the bold KPI
                                ' caption.
                                WorkSheet2.Cells((rowpos + 1 - 1), 0).Value = "  " & TermActual

                                value = workbook.Worksheets("HistoricalData").Cells(13 + 4 * Index - 1, 5 + KPIID - 1).Value
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 2 - 1), 0).Value = "  " & TermTarget
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).NumberFormat = formatstring
                                WorkSheet2.Cells((rowpos + 3 - 1), 0).Value = "  Variance"

                                If (col - 1) = 2 Then
                                    ' Copying the template shifts its relative references to this
                                    ' column and block. Copied to D12 (second KPI, rowpos 9), it
                                    ' compares D10 (actual) against D11 (target).
                                    WorkSheet2.Cells(6, 2).Copy(WorkSheet2.Cells(rowpos + 3 - 1, col - 1, rowpos + 3 - 1, col - 1))
                                Else
                                    WorkSheet2.Cells(6, 2).Copy(WorkSheet2.Cells(rowpos + 3 - 1, col - 1, rowpos + 3 - 1, col - 1))
                                End If
                            Case 1 ' Actuals report
                                value = workbook.Worksheets("HistoricalData").Cells(12 + 4 * Index - 1, 5 + KPIID - 1).Value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).NumberFormat = formatstring
                                WorkSheet2.Cells((rowpos + 1 - 1), 0).Value = "  " & TermActual
                            Case 2 '  Targets report
                                value = workbook.Worksheets("HistoricalData").Cells(13 + 4 * Index - 1, 5 + KPIID - 1).Value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 1 - 1), 0).Value = "  " & TermTarget
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).NumberFormat = formatstring
                            Case 3 'Comparison report
                                value = workbook.Worksheets("HistoricalData").Cells(12 + 4 * Index - 1, 5 + KPIID - 1).Value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 1 - 1), col - 1).NumberFormat = formatstring
                                WorkSheet2.Cells((rowpos + 1 - 1), 0).Value = "  " & TermActual

                                ' Going back 48 rows means 12 periods of four rows, i.e. the same
                                ' period one year earlier: Index 14 reads row 67 and refers back
                                ' to row 19 (Index 2). Rows before 11, the first period's actual
                                ' row, have no history and give 0; Index 5, for example, gives
                                ' -17.
                                lastYearRow = 12 + 4 * Index - 1 - 48

                                If lastYearRow < 11 Then
                                    value = 0
                                Else
                                    value = workbook.Worksheets("HistoricalData").Cells(lastYearRow, 5 + KPIID - 1).Value
                                End If
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).Value = value
                                WorkSheet2.Cells((rowpos + 2 - 1), 0).Value = "  Last Year"
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).Select()
                                WorkSheet2.Cells((rowpos + 2 - 1), col - 1).NumberFormat = formatstring
                                WorkSheet2.Cells((rowpos + 3 - 1), 0).Value = "  Variance"

                                If (col - 1) = 2 Then
                                    WorkSheet2.Cells(6, 2).Copy(WorkSheet2.Cells(rowpos + 3 - 1, col - 1, rowpos + 3 - 1, col - 1))
                                Else
                                    WorkSheet2.Cells(6, 2).Copy(WorkSheet2.Cells(rowpos + 3 - 1, col - 1, rowpos + 3 - 1, col - 1))
                                End If
                        End Select
                        ' Each period takes the next column to the right.
                        col = col + 1
                    Next
                    ' After the loop, col is one past the last period's zero-based column, so col
                    ' - 1 is the summary column.
                    EndColOfReport = col
                    ' col - 1 - 1 is the zero-based index of the last period column. Index 51 is
                    ' AZ, so at most 50 periods (C through AZ) are allowed, which is also the
                    ' limit of the two-letter naming below.
                    If col - 1 - 1 > 51 Then
                        MessageBox.Show("Can't produce a report with this volume of data. Please reduce the start and finish periods.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        ReportGroupBox.Enabled = True
                        Exit Sub
                    End If
                    '  generate  average/sum

                    If (col - 1 - 1) > 25 Then
                        ' Builds the letter of the last period column for the formula range.
                        ' Zero-based index i = col - 2 maps to Chr(65 + i): 12 periods give col 15
                        ' and "N" (columns C to N). Indexes of 26 and above get an "A" prefix,
                        ' e.g. col 28 gives "AA".
                        LastColumnLetters = "A" & Chr(64 + col - 1 - 26)
                    Else
                        LastColumnLetters = Chr(64 + col - 1)
                    End If

                    ' Formats ending in "%)" are averaged and all others are summed, and the
                    ' header cell is labelled to match. The formula uses the one-based actual row
                    ' rowpos + 1, so the first block gets "=sum(c5:N5)" for 12 periods.
                    If VB.Right(formatstring, 2) = "%)" Then
                        WorkSheet2.Cells(rowpos + 1 - 1, col - 1).Formula = "=average(c" & rowpos + 1 & ":" & LastColumnLetters & rowpos + 1 & ")"

                        WorkSheet2.Cells(rowpos - 1, col - 1).Value = "Average"
                        WorkSheet2.Cells(rowpos - 1, col - 1).HorizontalAlignment = HAlign.Center
                    Else
                        WorkSheet2.Cells(rowpos + 1 - 1, col - 1).Formula = "=sum(c" & rowpos + 1 & ":" & LastColumnLetters & rowpos + 1 & ")"

                        WorkSheet2.Cells(rowpos - 1, col - 1).Value = "Total"
                        WorkSheet2.Cells(rowpos - 1, col - 1).HorizontalAlignment = HAlign.Center
                    End If

                    WorkSheet2.Cells(rowpos + 1 - 1, col - 1).Select()
                    WorkSheet2.Cells(rowpos + 1 - 1, col - 1).NumberFormat = formatstring

                    WorkSheet2.Cells(rowpos - 1, col - 1).Select()
                    WorkSheet2.Cells(rowpos - 1, col - 1).Font.Bold = True

                    ' For KPI and Comparison reports, the second value row is summarised the same
                    ' way, and the variance template is copied into the summary column so the
                    ' variance of the totals is computed too.
                    If reporttype = 0 Or reporttype = 3 Then
                        If VB.Right(formatstring, 2) = "%)" Then
                            WorkSheet2.Cells(rowpos + 2 - 1, col - 1).Formula = "=average(c" & rowpos + 2 & ":" & LastColumnLetters & rowpos + 2 & ")"
                        Else
                            WorkSheet2.Cells(rowpos + 2 - 1, col - 1).Formula = "=sum(c" & rowpos + 2 & ":" & LastColumnLetters & rowpos + 2 & ")"
                        End If

                        WorkSheet2.Cells(rowpos + 2 - 1, col - 1).Select()
                        WorkSheet2.Cells(rowpos + 2 - 1, col - 1).NumberFormat = formatstring

                        WorkSheet2.Cells(6, 2).Copy(WorkSheet2.Cells(rowpos + 3 - 1, col - 1, rowpos + 3 - 1, col - 1))

                        WorkSheet2.Cells(rowpos - 1, col - 1, rowpos - 1, col - 1).Select()
                        WorkSheet2.Cells(rowpos - 1, col - 1, rowpos - 1, col - 1).Font.Bold = True
                    End If
                    ' The next block starts five rows down; Actuals and Targets reports keep the
                    ' same spacing and leave their lower rows empty.
                    rowpos = rowpos + 5
                End If
            Next

            ' A2 receives col as left by the last KPI processed.
            WorkSheet2.Cells(1, 0).Value = col

            If col - 1 > 26 Then
                LastColumnLetters = "A" & Chr(64 + col + 1 - 26)
            Else
                LastColumnLetters = Chr(64 + col + 1)
            End If

            ' remove report control
            If Not ArrRepChart Is Nothing Then
                ' Charts from the previous run are removed from WorkbookView2 before new ones are
                ' built.
                For h = 0 To ArrRepChart.Count - 1
                    WorkbookView2.Controls.Remove(ArrRepChart.Item(h))
                Next
            End If

            If GraphsComboBox.SelectedIndex = 0 Then
                ' Graph option 0 adds charts for the report just written.
                GenReportCharts()
            Else
                ' Without charts the print area ends with the last block, the row above rowpos.
                EndRowOfReport = rowpos - 1
            End If

            ReportGroupBox.Enabled = True

            ' Moves the selection back to A1 after the many Select calls above.
            WorkSheet2.Cells(0, 0).Select()
            WorkSheet2.Protect("<sheet-password>")

            ' Export is offered only once a report exists; it was hidden at the start, so a run
            ' that exits early leaves it hidden.
            ExportGroupBox.Visible = True

        Finally
            ' Allow Screen Updating
            WorkbookView1.ReleaseLock()
            WorkbookView2.ReleaseLock()
        End Try
    End Sub
#End Region

#Region "Export Button"

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        Dim ExpKey As RegistryKey

        ' Acts on the first ticked export item; ExportCheckedListBox_Click keeps just one ticked
        ' once the list is clicked.
        Select Case ExportCheckedListBox.CheckedIndices(0)
            Case 0 ' PowerPoint
                ' The presence of the ProgID key under HKEY_CLASSES_ROOT is taken as the sign that
                ' PowerPoint is installed. OpenSubKey returns Nothing when the key is absent.
                ExpKey = Registry.ClassesRoot.OpenSubKey("PowerPoint.Application")
                If ExpKey Is Nothing Then
                    MessageBox.Show("There is no Microsoft PowerPoint application installed on the computer." + Chr(13) + Chr(10) + "Please, install Microsoft PowerPoint first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ExpKey.Close()
                SaveFileDialog1.Title = "Export to PowerPoint"
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

                SaveFileDialog1.Filter = MyAppInfo.AppTitle + " File (*.ppt)|*.ppt"
                ' The file name is blanked each time, so the previous export's name is not
                ' suggested.
                SaveFileDialog1.FileName = ""
                If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ExportToPowerpoint(SaveFileDialog1.FileName)
                End If
            Case 1 ' Excel
                ' Same registry test for Excel before offering an .xls file.
                ExpKey = Registry.ClassesRoot.OpenSubKey("Excel.Application")
                If ExpKey Is Nothing Then
                    MessageBox.Show("There is no Microsoft Excel application installed on the computer." + Chr(13) + Chr(10) + "Please, install Microsoft Excel first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ExpKey.Close()
                SaveFileDialog1.Title = "Export to Excel"
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

                SaveFileDialog1.Filter = MyAppInfo.AppTitle + " File (*.xls)|*.xls"
                SaveFileDialog1.FileName = ""
                If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ExportToExcel(SaveFileDialog1.FileName)
                End If
        End Select
    End Sub
#End Region

#Region "ReportGroupBox_Click() check listbox"
    ''' <summary>
    ''' Applies custom tick rules on Click: KPI Total (item 0) and the individual KPIs exclude each
    ''' other, and one item always stays ticked.
    ''' </summary>
    Private Sub KPICheckedListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KPICheckedListBox.Click
        If KPICheckedListBox.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' Clicking a ticked item unticks it, except KPI Total, which can only be cleared by
        ' ticking an individual KPI.
        If KPICheckedListBox.GetItemChecked(KPICheckedListBox.SelectedIndex) Then
            ' Remove tick
            If KPICheckedListBox.SelectedIndex <> 0 Then
                ' Unticking the last individual KPI re-ticks KPI Total, so this handler never
                ' leaves the list with nothing ticked.
                KPICheckedListBox.SetItemChecked(KPICheckedListBox.SelectedIndex, False)

                ' if there is no selected item and KPI Total was unticked set tick to KPI Total
                If KPICheckedListBox.CheckedItems.Count = 0 Then
                    KPICheckedListBox.SetItemChecked(0, True)
                End If
            End If
        Else
            ' set tick
            KPICheckedListBox.SetItemChecked(KPICheckedListBox.SelectedIndex, True)
            ' if tick is on KPI Total then unselcet all others
            If KPICheckedListBox.SelectedIndex = 0 Then
                ' Ticking KPI Total clears every individual KPI; ticking an individual KPI clears
                ' KPI Total instead.
                For i As Integer = 1 To KPICheckedListBox.Items.Count - 1
                    KPICheckedListBox.SetItemChecked(i, False)
                Next
            Else
                ' untick KPI Total
                KPICheckedListBox.SetItemChecked(0, False)
            End If
        End If
        ' The selection is cleared after every click, so SelectedIndex only ever refers to the
        ' item just clicked.
        KPICheckedListBox.SetSelected(KPICheckedListBox.SelectedIndex, False)
    End Sub
#End Region

#Region "GraphTypeCheckedListBox_Click() check listbox"
    ''' <summary>
    ''' Makes the list behave like radio buttons: the clicked graph type is ticked and all others
    ''' are unticked.
    ''' </summary>
    Private Sub GraphTypeCheckedListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GraphTypeCheckedListBox.Click
        If GraphTypeCheckedListBox.SelectedIndex < 0 Then
            Exit Sub
        End If

        GraphTypeCheckedListBox.SetItemChecked(GraphTypeCheckedListBox.SelectedIndex, True)
        For i As Integer = 0 To GraphTypeCheckedListBox.Items.Count - 1
            If i <> GraphTypeCheckedListBox.SelectedIndex Then
                GraphTypeCheckedListBox.SetItemChecked(i, False)
            End If
        Next
        ' The index is kept before SetSelected clears the selection, because after that
        ' SelectedIndex no longer points at the clicked item.
        Dim selectedindex As Integer = GraphTypeCheckedListBox.SelectedIndex
        GraphTypeCheckedListBox.SetSelected(GraphTypeCheckedListBox.SelectedIndex, False)

        ' Item 4 opens the Dundas chart wizard on frmGraphCollection2.Chart1, modal to this form.
        If selectedindex = 4 Then
            ' run dundas modifier
            Dim ChartWizard As Dundas.Charting.Wizard.DundasChartWizardForm
            ChartWizard = New Dundas.Charting.Wizard.DundasChartWizardForm
            ChartWizard.SetChartControl(frmGraphCollection2.Chart1, True)
            ChartWizard.ShowDialog(Me)
        End If
    End Sub
#End Region

#Region "ExportCheckedListBox_Click() check listbox"
    ''' <summary>
    ''' Applies the same single-choice rule to export targets, so ExportButton_Click's
    ''' CheckedIndices(0) is the item clicked last.
    ''' </summary>
    Private Sub ExportCheckedListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportCheckedListBox.Click
        If ExportCheckedListBox.selectedIndex >= 0 Then
            ExportCheckedListBox.SetItemChecked(ExportCheckedListBox.SelectedIndex, True)

            For i As Integer = 0 To ExportCheckedListBox.Items.Count - 1
                If i <> ExportCheckedListBox.SelectedIndex Then
                    ExportCheckedListBox.SetItemChecked(i, False)
                End If
            Next
            ExportCheckedListBox.SetSelected(ExportCheckedListBox.SelectedIndex, False)
        End If
    End Sub
#End Region

#Region "Tools|Product Piracy and Registration..."
    Private Sub ProductRegistrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductRegistrationToolStripMenuItem.Click
        ' Passes the install folder and the application title to CheckRego. Afterwards,
        ' Module1.IsAlreadyRegistered decides whether the menu item stays visible.
        Piracy.CheckRego(Application.StartupPath, MyAppInfo.AppTitle, IsDemoVersion, "", IsAlreadyRegistered, True)

        ' If Prod REgistration is already registered then make the Product Registration menu invisible
        If Module1.IsAlreadyRegistered Then
            ProductRegistrationToolStripMenuItem.Visible = False
        End If
    End Sub
#End Region

#Region "Tool|Options|Heading"
    ''' <summary>
    ''' KPIChartShapeCol is walked from 1 to Count. Both helpers do nothing while their collection
    ''' has not been created.
    ''' </summary>
    Private Sub SetKPIChartShapeVisibility(ByVal Shown As Boolean)
        If KPIChartShapeCol Is Nothing Then Exit Sub

        For index = 1 To KPIChartShapeCol.Count
            Dim Shp As IShape = KPIChartShapeCol.Item(index)
            Shp.Visible = Shown
        Next

    End Sub

    ''' <summary>
    ''' ShapeArrayList is walked from index 0, unlike the collection above.
    ''' </summary>
    Private Sub SetRepShapeVisibility(ByVal Shown As Boolean)
        If ShapeArrayList Is Nothing Then Exit Sub

        For index = 0 To ShapeArrayList.Count - 1
            Dim Shp As IShape = ShapeArrayList.Item(index)
            Shp.Visible = Shown
        Next
    End Sub
#End Region

#Region "Tools|Options||Headings"
    Private Sub HeadingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadingsToolStripMenuItem.Click
        Dim AForm As New frmOptions
        Try
            ' Display a modal dialog to edit the headings
            AForm.pForm = Me
            ' The dialog is given this form and WorkbookView1 and opens on tab page 1. Any
            ' exception is shown with the handler's name as the caption instead of being rethrown.
            AForm.WorkbookView = WorkbookView1
            AForm.InitTabPageIndex = 1
            AForm.ShowDialog()
        Catch Excp As Exception
            MessageBox.Show(Excp.Message, "Error in HeadingsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub
#End Region

#Region "Tools|Options||FYHD Term"
    Private Sub FYHDTermToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FYHDTermToolStripMenuItem.Click
        Dim AForm As New frmOptions
        Try
            ' Display a modal dialog to edit the FYHD term
            AForm.pForm = Me
            AForm.WorkbookView = WorkbookView1
            ' Same dialog and error handling, opened on tab page 2.
            AForm.InitTabPageIndex = 2
            AForm.ShowDialog()
        Catch Excp As Exception
            MessageBox.Show(Excp.Message, "Error in FYHDTermToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub
#End Region
#End Region
End Class
