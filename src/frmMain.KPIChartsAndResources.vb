Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32

Imports System.Array
Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions

Imports Dundas.Charting.WinControl

Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear.Windows.Printing
Imports SpreadsheetGear.Charts
Imports SpreadsheetGear.Shapes
Imports SpreadsheetGear.Advanced.Cells
Imports SpreadsheetGear.Data

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    ''' <summary>
    ''' Opens the options dialog modally and hands it this form and WorkbookView1. Any exception,
    ''' whether from setting the dialog up or raised while it is open, is shown in an error box
    ''' instead of propagating.
    ''' </summary>
    Private Sub ScoreWeightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScoreWeightToolStripMenuItem.Click
        Dim frm As New frmOptions
        Try
            With frm
                .pForm = Me
                .WorkbookView = WorkbookView1
                .InitTabPageIndex = 3
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ScoreWeightToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Strips the chart view's window down to a bare sheet, with no sheet tabs, no horizontal
    ''' scroll bar, no row or column headings and no gridlines. The charts that GenKPICharts lays
    ''' out over it then sit on a blank surface.
    ''' </summary>
    Private Sub Initialize_WorkBookView4()
        ' The workbook set is locked for the edits, and the Finally releases it even if a property
        ' set throws, so the view is never left locked.
        WorkbookView4.GetLock()
        Try
            WorkbookView4.ActiveWorkbook.WindowInfo.DisplayWorkbookTabs = False
            WorkbookView4.ActiveWorkbook.WindowInfo.DisplayHorizontalScrollBar = False
            WorkbookView4.ActiveWorkbook.ActiveWorksheet.WindowInfo.DisplayHeadings = False
            WorkbookView4.ActiveWorkbook.ActiveWorksheet.WindowInfo.DisplayGridlines = False
        Finally
            WorkbookView4.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one trend chart per KPI column of the HistoricalData sheet. Each chart is a live
    ''' chart control placed over WorkbookView4, plus a hidden picture of it inserted into that
    ''' view's sheet at a grid position. Earlier charts and pictures are removed first, so the
    ''' routine can be called again to rebuild everything.
    ''' </summary>
    Private Sub GenKPICharts()
        Dim CurTopLeftColOfCurChart As Double
        Dim CurTopLeftRowOfCurChart As Double

        Dim CurKPI As String
        Dim ScorecardMonth As Date
        Dim ScorecardYear As String
        Dim ScorecardMonth_InString As String
        Dim CurMonth As Date
        Dim CurValue_InString As String
        Dim CurValue As Double
        Dim CurTitle As String
        Dim KPIChart As Dundas.Charting.WinControl.Chart
        Dim MemoryPtr As System.IO.MemoryStream
        Dim objGroupWindowInfo As IWorksheetWindowInfo
        Dim CurPeriod As Integer
        Dim FirstHistoryMonth As Date
        Dim CurCol As Integer
        Dim ValueMultiplier As Integer
        Dim CurShape As IShape
        Dim CurShapeTopLeft_X As Double
        Dim CurShapeTopLeft_Y As Double
        Dim CurShapeWidth As Integer
        Dim CurShapeHeight As Integer
        Dim CurKPINoOfMonths As Integer
        Dim StartPeriodOffset As Integer

        Dim Format As String = String.Empty

        ' Both views are locked because data is read through the workbook and shapes are written
        ' to WorkbookView4's sheet. The Finally releases both locks on every path, including the
        ' early Exit Sub below.
        WorkbookView1.GetLock()
        WorkbookView4.GetLock()

        Try
            ' The month count comes from the combo index in steps of three: index 0 gives 3, index
            ' 1 gives 6 and index 3 gives 12.
            CurKPINoOfMonths = (ShowKPIChartsToolStripComboBox.SelectedIndex + 1) * 3
            ' C11 of HistoricalData holds the label of the earliest period. It is the zero point
            ' from which every period offset below is counted.
            FirstHistoryMonth = AlterDateString(workbook.Worksheets("HistoricalData").Cells.Item(11, 3).Text)
            ScorecardMonth_InString = workbook.Worksheets("ScorecardCurrent").Cells.Item(5, 23).Value
            ScorecardYear = workbook.Worksheets("ScorecardCurrent").Cells.Item(2, 23).Value
            ' The scorecard month is rebuilt from the month text in W5 and the year in W2, joined
            ' by a dash and parsed by AlterDateString.
            ScorecardMonth = AlterDateString(ScorecardMonth_InString & "-" & ScorecardYear)

            ' CurMonth is the first month of the window. If it falls before the earliest
            ' historical period there is no data for it, so the user is told and the routine
            ' stops.
            CurMonth = ScorecardMonth.AddMonths(-1 * CurKPINoOfMonths)
            If CurMonth < FirstHistoryMonth Then
                MessageBox.Show("The months before the Historical Data period cannot be showed.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ShowKPIChartsToolStripButton_Click(Me, EventArgs.Empty)
                Exit Sub
            End If

            ' Both dates become month offsets from FirstHistoryMonth and serve as the inclusive
            ' bounds of the plotting loop. Example: FirstHistoryMonth is January 2010, the scorecard
            ' month is June 2011 and six months are selected. CurMonth is then December 2010, the
            ' start offset is 11 and the end offset is 17, so rows 55 to 79 are read and seven
            ' points are plotted per series.
            StartPeriodOffset = DateDiff(DateInterval.Month, FirstHistoryMonth, CurMonth)

            CurKPINoOfMonths = DateDiff(DateInterval.Month, FirstHistoryMonth, ScorecardMonth)

            ' This is the sheet-grid slot of the next picture: column 1 or 6, starting at row 2.
            ' Fractional offsets from it are used when converting to points below.
            CurTopLeftColOfCurChart = 1
            CurTopLeftRowOfCurChart = 2

            ' EndRowOfKPIChart and EndColOfKPIChart are form fields recording the extent of the
            ' chart block. They restart at 1 on every rebuild and are updated as each chart is
            ' placed.
            EndRowOfKPIChart = 1
            EndColOfKPIChart = 1

            ' Pictures from the previous run are deleted from the sheet. The VB Collection is
            ' 1-based, hence 1 To Count.
            If Not KPIChartShapeCol Is Nothing Then
                For j = 1 To KPIChartShapeCol.Count
                    CurShape = KPIChartShapeCol.Item(j)
                    CurShape.Delete()
                Next
            End If

            ' Pixel origin of the first live chart inside WorkbookView4.
            Dim CurShapeOrigin_X As Integer = 50
            Dim CurShapeOrigin_Y As Integer = 20

            Dim i As Integer
            If ArrKPIChart Is Nothing Then
                ArrKPIChart = New ArrayList
            End If
            ' Live chart controls from the previous run are detached from the view and disposed
            ' before the lists that track them are replaced.
            For i = 0 To ArrKPIChart.Count - 1
                WorkbookView4.Controls.Remove(ArrKPIChart(i))
                ArrKPIChart(i).Dispose()
            Next

            ' The three ArrayLists stay index-aligned: entry i of each origin list belongs to
            ' chart i in ArrKPIChart.
            ArrKPIChart = New ArrayList
            ArrKPIChartOrigin_X = New ArrayList
            ArrKPIChartOrigin_Y = New ArrayList
            KPIChartShapeCol = New Collection

            ' CurCol counts KPIs from 1, and KPI n lives in sheet column 4 + n, so the first KPI
            ' is in column E.
            CurCol = 1

            ' The loop ends at the first empty or whitespace-only header in row 10. KPI columns
            ' must therefore be contiguous, because a blank header hides every KPI to its right.
            While True

                KPIChart = CreateKPIChart()

                If workbook.Worksheets("HistoricalData").Cells.Item(10, 4 + CurCol).Value Is Nothing Then
                    KPIChart.Dispose()
                    Exit While
                End If

                CurKPI = Trim(workbook.Worksheets("HistoricalData").Cells.Item(10, 4 + CurCol).Value.ToString())

                If String.IsNullOrEmpty(CurKPI) Then
                    KPIChart.Dispose()
                    Exit While
                End If

                ' The number format of the KPI's column chooses the axis label format and the
                ' multiplier applied to every plotted value. A currency format gives "C0" with
                ' multiplier 1, a percent format gives "P0" with multiplier 1 (P0 multiplies by 100
                ' itself), and anything else gives a plain format with multiplier 1.
                Format = GetFormat2(CurCol)

                If Format.Contains("$") Then
                    KPIChart.ChartAreas("Default").AxisY.LabelStyle.Format = "C0"
                    ValueMultiplier = 1
                ElseIf Format.Contains("%") Then
                    KPIChart.ChartAreas("Default").AxisY.LabelStyle.Format = "P0"
                    ValueMultiplier = 1
                Else
                    KPIChart.ChartAreas("Default").AxisY.LabelStyle.Format = ""
                    ValueMultiplier = 1
                End If

                ' The mode combo decides which series get filled: 0 fills only Series1, 1 fills
                ' only Series2, and 2 and 3 fill both. A series that is not cleared here keeps
                ' whatever points CreateKPIChart gave it.
                If ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0 Then
                    KPIChart.Series.Item("Series1").Points.Clear()
                ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 1 Then
                    KPIChart.Series.Item("Series2").Points.Clear()
                ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 2 Then
                    KPIChart.Series.Item("Series1").Points.Clear()
                    KPIChart.Series.Item("Series2").Points.Clear()
                ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 3 Then
                    KPIChart.Series.Item("Series1").Points.Clear()
                    KPIChart.Series.Item("Series2").Points.Clear()
                End If

                KPIChart.Titles.Item("Title1").Text = CurKPI

                ' Each historical period takes four sheet rows, starting at row 11. The label is
                ' in column C, the first value is on the period's own row and the second value is
                ' one row below. Offset 2, for example, reads its label from C19 and its values
                ' from rows 19 and 20.
                For CurPeriod = StartPeriodOffset To CurKPINoOfMonths

                    CurTitle = workbook.Worksheets("HistoricalData").Cells(11 + CurPeriod * 4, 3).Text

                    ' Every value follows the same rule: an empty or non-numeric cell plots as 0,
                    ' and otherwise the parsed number times ValueMultiplier is plotted. A missing
                    ' month therefore shows as a drop to zero rather than a gap.
                    If ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0 Then
                        CurValue_InString = workbook.Worksheets("HistoricalData").Cells(11 + CurPeriod * 4, 4 + CurCol).Value
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series1").Points.AddXY(CurTitle, CurValue * ValueMultiplier)
                    ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 1 Then
                        ' Mode 1 reads only the second row of each period, into Series2.
                        CurValue_InString = workbook.Worksheets("HistoricalData").Cells(12 + CurPeriod * 4, 4 + CurCol).Value
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series2").Points.AddXY(CurTitle, CurValue * ValueMultiplier)
                    ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 2 Then
                        ' Mode 2 plots both rows of the same period side by side.
                        CurValue_InString = workbook.Worksheets("HistoricalData").Cells(11 + CurPeriod * 4, 4 + CurCol).Value
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series1").Points.AddXY(CurTitle, CurValue * ValueMultiplier)

                        CurValue_InString = workbook.Worksheets("HistoricalData").Cells(12 + CurPeriod * 4, 4 + CurCol).Value
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series2").Points.AddXY(CurTitle, CurValue * ValueMultiplier)

                    ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 3 Then
                        ' Mode 3 plots the period's first-row value against the same KPI's
                        ' first-row value twelve periods earlier.
                        CurValue_InString = workbook.Worksheets("HistoricalData").Cells(11 + CurPeriod * 4, 4 + CurCol).Value
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series1").Points.AddXY(CurTitle, CurValue * ValueMultiplier)

                        ' Going back 48 rows is 12 periods of four rows each. For offsets 0 to 11
                        ' this lands above row 11, the first data row, so those periods plot 0.
                        ' Example: offset 15 reads row 71 and compares it with row 23, which is
                        ' offset 3.
                        Dim TmpInnerRow As Integer = 11 + CurPeriod * 4 - 48
                        If TmpInnerRow < 11 Then
                            CurValue_InString = ""
                        Else
                            CurValue_InString = workbook.Worksheets("HistoricalData").Cells(TmpInnerRow, 4 + CurCol).Value
                        End If
                        If String.IsNullOrEmpty(CurValue_InString) Then
                            CurValue = 0
                        ElseIf (IsNumeric(CurValue_InString)) Then
                            CurValue = Double.Parse(CurValue_InString)
                        Else
                            CurValue = 0
                        End If
                        KPIChart.Series.Item("Series2").Points.AddXY(CurTitle, CurValue * ValueMultiplier)

                    End If

                Next


                ' The chart is rendered to a bitmap in memory, and those bytes become the picture
                ' inserted into the sheet below.
                MemoryPtr = New System.IO.MemoryStream
                KPIChart.SaveAsImage(MemoryPtr, ChartImageFormat.Bmp)

                objGroupWindowInfo = WorkbookView4.ActiveWorkbook.ActiveWorksheet.WindowInfo

                ' The live chart goes into WorkbookView4's control collection on top of the sheet,
                ' while the hidden picture keeps an image of it inside the workbook.
                WorkbookView4.Controls.Add(KPIChart)
                ArrKPIChart.Add(KPIChart)

                ' Charts are placed two per row, 330 px apart horizontally and 250 px apart
                ' vertically. Example: for the third KPI (CurCol 3), (3-1) Mod 2 is 0 and
                ' Floor(2/2) is 1, so the chart sits at (50, 270).
                KPIChart.Location = New System.Drawing.Point(CurShapeOrigin_X + 330 * ((CurCol - 1) Mod 2), CurShapeOrigin_Y + 250 * Math.Floor((CurCol - 1) / 2))

                ArrKPIChartOrigin_X.Add(CurShapeOrigin_X + 330 * ((CurCol - 1) Mod 2))
                ArrKPIChartOrigin_Y.Add(CurShapeOrigin_Y + 250 * Math.Floor((CurCol - 1) / 2))

                ' The picture's position and size are measured in sheet units and converted to
                ' points. It starts 0.9 columns left of the current slot column, is as wide as 4.7
                ' columns from that column, and is as tall as 13.8 rows from the slot row.
                CurShapeTopLeft_X = objGroupWindowInfo.ColumnToPoints(CurTopLeftColOfCurChart - 0.9)
                CurShapeTopLeft_Y = objGroupWindowInfo.RowToPoints(CurTopLeftRowOfCurChart)
                CurShapeWidth = Math.Round(objGroupWindowInfo.ColumnToPoints(CurTopLeftColOfCurChart + 4.7) - objGroupWindowInfo.ColumnToPoints(CurTopLeftColOfCurChart))
                CurShapeHeight = Math.Round(objGroupWindowInfo.RowToPoints(CurTopLeftRowOfCurChart + 13.8) - objGroupWindowInfo.RowToPoints(CurTopLeftRowOfCurChart))

                CurShape = WorkbookView4.ActiveWorkbook.ActiveWorksheet.Shapes.AddPicture(MemoryPtr.GetBuffer(), CurShapeTopLeft_X, CurShapeTopLeft_Y, CurShapeWidth, CurShapeHeight)

                ' The picture is locked and then hidden, so only the live control is seen. It is
                ' still kept in KPIChartShapeCol so that the next run can delete it.
                CurShape.Select(True)
                CurShape.Locked = True

                CurShape.Visible = False

                KPIChartShapeCol.Add(CurShape)

                ' The grid slot advances from column 1 to column 6 on the same row, or from column
                ' 6 back to column 1 eighteen rows down. Each time a row is completed,
                ' EndColOfKPIChart becomes Ceiling(6 + 4) = 10.
                If CurTopLeftColOfCurChart = 1 Then
                    CurTopLeftColOfCurChart = CurTopLeftColOfCurChart + 5
                Else
                    EndColOfKPIChart = Math.Ceiling(CurTopLeftColOfCurChart + 4)
                    CurTopLeftRowOfCurChart = CurTopLeftRowOfCurChart + 18
                    CurTopLeftColOfCurChart = 1
                End If

                ' EndRowOfKPIChart ends up as the top row of the next free slot, not the last row
                ' actually used.
                EndRowOfKPIChart = CurTopLeftRowOfCurChart

                CurCol = CurCol + 1

            End While


            ' A white "End" text marks the row below the last row of charts. Example: three KPIs
            ' leave the slot at column 6, row 20, so the marker goes in A38. Two KPIs leave it at
            ' column 1, row 20, so the marker goes in A20.
            If CurTopLeftColOfCurChart = 1 Then
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.Cells(CurTopLeftRowOfCurChart, 1).Font.Color = System.Drawing.Color.White
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.Cells(CurTopLeftRowOfCurChart, 1).Value = "End"
            Else
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.Cells(CurTopLeftRowOfCurChart + 18, 1).Font.Color = System.Drawing.Color.White
                WorkbookView4.ActiveWorkbook.ActiveWorksheet.Cells(CurTopLeftRowOfCurChart + 18, 1).Value = "End"
            End If

        Catch ex As Exception
            ' Any failure while reading the sheets or building charts ends the whole rebuild with
            ' a message. Charts already placed by then stay where they are.
            MessageBox.Show(ex.Message, "Error in GenKPICharts", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
            WorkbookView4.ReleaseLock()
        End Try

    End Sub

    ' Populate OutlookBar controls using folders/files in the Templates folder
    Private Sub PopulateOutlookBar()
        ' Each bar's buttons come from one folder: the first bar from the Templates folder itself,
        ' then one bar per subfolder in the order GetDirectories returns them. The same four
        ' callbacks are wired to every bar.
        Dim objOutlookBar As OutlookBar = Nothing
        Dim objDirInfo As IO.DirectoryInfo
        Dim objFileInfo As IO.FileInfo
        Dim arrDirs() As IO.DirectoryInfo
        Dim arrFiles() As IO.FileInfo
        Dim strName As String
        Dim icon As System.Drawing.Icon
        Dim bmp As System.Drawing.Bitmap
        Dim dirIndex As Integer
        Dim fileIndex As Integer
        Dim tabLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf = Nothing

        ' The Templates folder sits next to the executable. If it is absent, GetDirectories throws
        ' and nothing is added, since this method has no handler.
        objDirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Templates")
        arrDirs = objDirInfo.GetDirectories()
        arrFiles = objDirInfo.GetFiles()

        ' More than one leaf means the bars were already built, so a second call leaves them as
        ' they are instead of adding duplicates.
        If Me.TabbedGroups1.RootSequence.Count > 1 Then
            Exit Sub
        End If

        Me.TabbedGroups1.RootSequence.Clear()

        Me.TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Vertical

        ' Index -1 stands for the root folder, whose files were read above. Indexes 0 and up
        ' switch to each subfolder and its own files; files in deeper subfolders are never listed.
        For dirIndex = -1 To arrDirs.Length - 1
            If dirIndex = -1 Then
                strName = "Templates"
            Else
                objDirInfo = arrDirs.GetValue(dirIndex)
                strName = objDirInfo.Name
                arrFiles = objDirInfo.GetFiles()
            End If

            objOutlookBar = New OutlookBar(strName, String.Empty, strName, String.Empty, Crownwood.DotNetMagic.Controls.ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)

            objOutlookBar.TitleBar.ActAsButton = Crownwood.DotNetMagic.Controls.ActAsButton.Push

            ' Only the last bar's forecolor survives the loop. OnTitleClick uses it to restore the
            ' title of every bar that is not selected.
            bk_ForeColorOfTitleBar = objOutlookBar.ForeColor


            ' Add icon for each file
            For fileIndex = 0 To arrFiles.Length - 1
                objFileInfo = arrFiles.GetValue(fileIndex)
                ' .ico files are skipped. Every other file gets a button showing its associated
                ' shell icon and its name without the extension, with the full path as the first
                ' argument; OnButtonClick treats the clicked button's Tag as the path of the file
                ' to open.
                If LCase(objFileInfo.Extension) <> ".ico" Then
                    icon = System.Drawing.Icon.ExtractAssociatedIcon(objFileInfo.FullName)
                    bmp = icon.ToBitmap()
                    icon.Dispose()
                    objOutlookBar.AddButton(objFileInfo.FullName, System.IO.Path.GetFileNameWithoutExtension(objFileInfo.Name), bmp)
                End If
            Next


            ' Add as page to tab group
            If tabLeaf Is Nothing Then
                '' Cast the first item as the type we expect, i.e. a TabGroupLeaf
                tabLeaf = TabbedGroups1.RootSequence(0)
            Else
                ' Add a new leaf and get it
                tabLeaf = Me.TabbedGroups1.RootSequence.AddNewLeaf()
            End If
            ' Add page to TabGroupLeaf
            tabLeaf.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("OutlookBar", objOutlookBar))

            ' Space 0 collapses every bar to its title. OnTitleClick later gives the clicked bar
            ' all the space.
            tabLeaf.Space = 0
            ' Mimimum size is defined from outlook bar
            tabLeaf.MinimumSize = objOutlookBar.MinimumRequestedSize
            ' Do not allow the user to manually resize it, thus the .
            ' effect is of an accordian like control that you cannot remove the
            ' . pages from. When we add a page to another group the space will be
            ' . recalculated thus maintaining this style of docking.
            tabLeaf.ResizeBarLock = True
        Next

        ' Reposition applies the new spaces and size limits to all leaves at once, after every bar
        ' has been added.
        Me.TabbedGroups1.ResizeBarVector = 0
        Me.TabbedGroups1.RootSequence.Reposition()

    End Sub

    ''' <summary>
    ''' Opens the first file of the first bar as if its button had been clicked, provided that bar
    ''' has at least one button. DoAutomaticScroll is set before the simulated click, so
    ''' OnButtonClick runs with it on.
    ''' </summary>
    Private Sub ClickFirstButton()
        Dim objOutlookBar As OutlookBar = Nothing
        Dim tabLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf
        Dim buttons As Crownwood.DotNetMagic.Controls.ButtonWithStyle()

        tabLeaf = Me.TabbedGroups1.FirstLeaf
        If Not tabLeaf Is Nothing Then
            ' Cast tab page as type that we put into it
            objOutlookBar = CType(tabLeaf.TabPages(0).Control, OutlookBar)
            If Not objOutlookBar Is Nothing Then
                buttons = objOutlookBar.ArrButtonWithStyle
                If buttons.Length > 0 Then
                    DoAutomaticScroll = True
                    OnButtonClick(buttons(0), EventArgs.Empty)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives accordion behaviour. The bar whose title was clicked gets all the space and white
    ''' title text, and becomes CurOpenOutlookBar. Every other bar collapses and gets the saved
    ''' title color back.
    ''' </summary>
    Private Sub OnTitleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim curTitleBar As Crownwood.DotNetMagic.Controls.TitleBar
        Dim clickedTitleBar As Crownwood.DotNetMagic.Controls.TitleBar
        Dim objOutlookBar As OutlookBar
        Dim i As Integer = 0
        Dim objTabLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf

        ' Remove focus from clicked title bar and put it onto the
        ' tabbed groups control instead 
        Me.TabbedGroups1.Focus()

        ' Cast sender as a titlebar instance
        clickedTitleBar = CType(sender, Crownwood.DotNetMagic.Controls.TitleBar)

        ' For each tab group leaf
        objTabLeaf = Me.TabbedGroups1.FirstLeaf
        While Not (objTabLeaf Is Nothing)

            ' Cast control as an outlook bar
            objOutlookBar = CType(objTabLeaf.TabPages(0).Control, OutlookBar)

            ' Bars are matched by equality of their title-bar Tags, not by reference, so bars
            ' sharing a Tag would all open together.
            curTitleBar = objOutlookBar.TitleBar

            ' Is this outlook bar clicked?
            If (curTitleBar.Tag = clickedTitleBar.Tag) Then
                ' Yes, then ensure parent tab group is fully expanded
                Me.CurOpenOutlookBar = objOutlookBar
                curTitleBar.ForeColor = Color.White
                objTabLeaf.Space = 100 ' 0 to 100% of space
            Else
                ' No, then restore tab group to minimum size
                curTitleBar.ForeColor = bk_ForeColorOfTitleBar
                objTabLeaf.Space = 0
            End If

            ' Move onto the next tab group
            objTabLeaf = Me.TabbedGroups1.NextLeaf(objTabLeaf)
            i = i + 1
        End While

        ' Instruct root sequence to reposition the child leafs
        Me.TabbedGroups1.RootSequence.Reposition()

    End Sub

    ''' <summary>
    ''' Opens the file behind the clicked template button in the matching viewer inside ResPanel.
    ''' Office files go to the DSOFramer control, .rtf to Tern1, and .pdf and .url to WebBrowser1,
    ''' while .wmv is passed to LoadMergeTemplate and LoadVideo.
    ''' </summary>
    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim curControl As Control
        Dim RootKey As RegistryKey


        Dim FramerControl As AxDSOFramer.AxFramerControl
        Dim BrowserControl As System.Windows.Forms.WebBrowser
        Dim WebUrl As String
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer

        Try
            NewClickedButton = CType(sender, Crownwood.DotNetMagic.Controls.ButtonWithStyle)
            ' The clicked button is marked before the same-button test. Clicking the file that is
            ' already open therefore only refreshes the mark and reloads nothing.
            SetButtonClicked(NewClickedButton)
            If (NewClickedButton Is CurButton) Then
                Exit Sub
            End If

            ' Unsaved rich text is saved before anything is switched, because the .rtf branch
            ' reloads Tern1 and would replace the edited content.
            If Tern1.TerIsModified Then
                SaveTernWindow()
            End If


            CurButton = NewClickedButton

            SelFilePath = CType(CurButton.Tag, String)

            ' Only visible children are touched. The framer closes its document, and the browser
            ' is sent to blank.htm so the previous page stops showing.
            For j = 0 To ResPanel.Controls.Count - 1 Step 1
                Dim cCtrl As Control = ResPanel.Controls.Item(j)
                If cCtrl.Visible = True Then
                    cCtrl.Visible = False

                    If cCtrl.Tag = "AxFramerControl1" Then
                        FramerControl = CType(cCtrl, AxDSOFramer.AxFramerControl)
                        FramerControl.Close()
                    ElseIf cCtrl.Tag = "WebBrowser1" Then
                        BrowserControl = CType(cCtrl, System.Windows.Forms.WebBrowser)

                        BrowserControl.Navigate(Application.StartupPath & "\blank.htm")
                    End If
                End If
            Next

            ' Check whether to load ole object, rich text, browser or media player
            Select Case LCase(System.IO.Path.GetExtension(SelFilePath))

                ' For Office files, Cut, Copy and Paste are disabled and any open video window is
                ' closed.
                Case ".doc", ".docx", ".ppt", ".pptx", ".xls", ".xlsx"
                    Me.CutToolStripMenuItem.Enabled = False
                    Me.CopyToolStripMenuItem.Enabled = False
                    Me.PasteToolStripMenuItem.Enabled = False

                    If Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed Then
                        VideoForm.Close()
                    End If

                    ' The application's ProgID key under HKEY_CLASSES_ROOT is checked to see
                    ' whether the matching Office program is registered, and without it the file
                    ' is not opened. By this point CurButton has already changed and the previous
                    ' viewer is already hidden.
                    Select Case LCase(System.IO.Path.GetExtension(SelFilePath))

                        Case ".doc", ".docx"
                            RootKey = Registry.ClassesRoot.OpenSubKey("Word.Application")
                            If RootKey Is Nothing Then
                                MessageBox.Show("There is no Microsoft Word application installed on the computer." & vbCrLf & "Please, install Microsoft Word first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If

                        Case ".ppt", ".pptx"
                            RootKey = Registry.ClassesRoot.OpenSubKey("PowerPoint.Application")
                            If RootKey Is Nothing Then
                                MessageBox.Show("There is no Microsoft PowerPoint application installed on the computer." & vbCrLf & "Please, install Microsoft PowerPoint first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If

                        Case ".xls", ".xlsx"
                            RootKey = Registry.ClassesRoot.OpenSubKey("Excel.Application")
                            If RootKey Is Nothing Then
                                MessageBox.Show("There is no Microsoft Excel application installed on the computer." & vbCrLf & "Please, install Microsoft Excel first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If

                    End Select

                    ' Only the control whose Tag is "AxFramerControl1" stays visible. The match is
                    ' on the Tag string, not on the control's name.
                    For j = 0 To ResPanel.Controls.Count - 1 Step 1
                        curControl = ResPanel.Controls.Item(j)

                        If curControl.Tag = "AxFramerControl1" Then
                            curControl.Visible = True
                        Else
                            curControl.Visible = False
                        End If
                    Next

                    ' The framer loses its border, title bar and menu bar, and its New and Open
                    ' commands are turned off, so no other file can be opened from inside the
                    ' frame.
                    AxFramerControl1.BorderStyle = DSOFramer.dsoBorderStyle.dsoBorderNone
                    AxFramerControl1.FrameHookPolicy = DSOFramer.dsoFrameHookPolicy.dsoSetOnFirstOpen
                    AxFramerControl1.Titlebar = False
                    AxFramerControl1.Menubar = False
                    AxFramerControl1.set_EnableFileCommand(DSOFramer.dsoFileCommandType.dsoFileNew, False)
                    AxFramerControl1.set_EnableFileCommand(DSOFramer.dsoFileCommandType.dsoFileOpen, False)

                    AxFramerControl1.Dock = DockStyle.Fill
                    AxFramerControl1.Open(SelFilePath)

                ' For rich text, Cut, Copy and Paste are enabled for editing in Tern1.
                Case ".rtf"

                    CutToolStripMenuItem.Enabled = True
                    CopyToolStripMenuItem.Enabled = True
                    PasteToolStripMenuItem.Enabled = True

                    If Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed Then
                        VideoForm.Close()
                    End If

                    For j = 0 To ResPanel.Controls.Count - 1 Step 1
                        curControl = ResPanel.Controls.Item(j)

                        If curControl.Tag = "Tern1" Then
                            curControl.Visible = True
                        Else
                            curControl.Visible = False
                        End If
                    Next

                    ' A missing file is not read, so Tern1 keeps whatever it already held. The
                    ' view is then moved to the top and the modified flag cleared, so the load
                    ' itself does not count as an edit and SaveTernWindow won't run on the next
                    ' switch.
                    If System.IO.File.Exists(SelFilePath) = True Then
                        Tern1.ReadTerFile(SelFilePath)

                    End If
                    Tern1.TerSetPagePos(0, 0)
                    Tern1.TerSetModify(False)



                Case ".pdf"

                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False

                    If Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed Then
                        VideoForm.Close()
                    End If

                    For k = 0 To ResPanel.Controls.Count - 1 Step 1
                        curControl = ResPanel.Controls.Item(k)

                        If curControl.Tag = "WebBrowser1" Then
                            curControl.Visible = True
                        Else
                            curControl.Visible = False
                        End If
                    Next

                    WebBrowser1.Navigate(SelFilePath)

                ' Unlike the other branches, this one does not close an open VideoForm. Tern1 is
                ' shown, then LoadMergeTemplate runs before LoadVideo, both with the same path.
                Case ".wmv"
                    CutToolStripMenuItem.Enabled = True
                    CopyToolStripMenuItem.Enabled = True
                    PasteToolStripMenuItem.Enabled = True

                    For m = 0 To ResPanel.Controls.Count - 1 Step 1
                        curControl = ResPanel.Controls.Item(m)

                        If curControl.Tag = "Tern1" Then
                            curControl.Visible = True
                        Else
                            curControl.Visible = False
                        End If
                    Next

                    LoadMergeTemplate(SelFilePath)
                    LoadVideo(SelFilePath)

                Case ".url"
                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False

                    If Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed Then
                        VideoForm.Close()
                    End If

                    For n = 0 To ResPanel.Controls.Count - 1 Step 1
                        curControl = ResPanel.Controls.Item(n)

                        If curControl.Tag = "WebBrowser1" Then
                            curControl.Visible = True
                        Else
                            curControl.Visible = False
                        End If
                    Next

                    ' A .url file is an INI-style text file whose target is the URL key of its
                    ' InternetShortcut section. If the key is missing the result is an empty
                    ' string, which is still passed to Navigate.
                    WebUrl = Trim(INIAcc.INIRead(SelFilePath, "InternetShortcut", "URL", ""))

                    WebBrowser1.Navigate(WebUrl)

                ' Any other extension opens nothing, leaving ResPanel with every control hidden.
                Case Else

            End Select
            ' Focus goes back to the tab groups after every branch that did not exit early.
            Me.TabbedGroups1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OnButtonClick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Clicking the empty area of a bar only moves focus to the tab groups, just as OnTitleClick
    ''' does first.
    ''' </summary>
    Private Sub OnPanelClick(ByVal sender As Object, ByVal e As EventArgs)

        Me.TabbedGroups1.Focus()

    End Sub

End Class
