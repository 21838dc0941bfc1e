Imports SpreadsheetGear
Imports SpreadsheetGear.Shapes
Imports Dundas.Charting.WinControl
Imports System.Diagnostics.Process
Imports office = Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports System.Runtime.InteropServices.Marshal
Imports DSOFramer
Imports System.IO
Imports System.ComponentModel
Imports System.Collections
Imports System.Threading
Imports System.Drawing.Printing

Partial Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    ''' <summary>
    ''' Charts each KPI block of the report, shows the charts on WorkbookView2, embeds hidden copies
    ''' on WorkSheet2 in bands of three, and saves a bitmap per KPI that ExportToPowerpoint reads
    ''' later by index; any error is shown in a message box and not rethrown.
    ''' </summary>
    Private Sub GenReportCharts()
        ' The view lock is held for the whole run and released in Finally, so it is released even
        ' when a step throws.
        Me.WorkbookView2.GetLock()

        Try
            Dim xLoc1 As Double
            Dim XLoc2 As Integer
            Dim YLoc2 As Integer
            Dim yLoc1 As Double
            Dim xPos As Double
            Dim yPos As Double
            Dim bandsPerPage As Integer

            ' Sets how many bands of pictures go between page breaks, from the report's last
            ' column: 31 or more gives 5, 26 to 30 gives 4, fewer gives 3.
            If EndColOfReport >= 31 Then
                bandsPerPage = 5
            ElseIf EndColOfReport >= 26 And EndColOfReport < 31 Then
                bandsPerPage = 4
            Else
                bandsPerPage = 3
            End If

            ' A checked first item counts as every KPI below it, so the item itself is not
            ' counted; otherwise only the checked items are counted.
            If Me.KPICheckedListBox.GetItemChecked(0) = True Then
                RowCount = Me.KPICheckedListBox.Items.Count - 1
            Else
                RowCount = Me.KPICheckedListBox.CheckedItems.Count
            End If

            ' Count of period columns minus one; with start index 2 and end index 5 the inner loop
            ' runs j = 0 to 3 over four columns.
            Dim LastPeriodIndex As Integer = Me.EndPeriodComboBox.SelectedIndex - Me.StartPeriodComboBox.SelectedIndex

            xLoc1 = 1                   'horizontal start: column 1
            ' First row below the report blocks: each KPI takes 5 rows from row 3, then 6 more;
            ' for 4 KPIs, 3 + 15 + 6 = 24.
            yLoc1 = 3 + (RowCount - 1) * 5 + 6

            WorkSheet2.Cells(yLoc1, xLoc1).EntireRow.PageBreak = SpreadsheetGear.PageBreak.Manual
            WorkSheet2.Cells(yLoc1, 1).Font.Color = System.Drawing.Color.White
            ' The marker text is white so it does not show on the sheet.
            WorkSheet2.Cells(yLoc1, 1).Value = "PB"

            ' The marker row gets a double line along its top edge.
            WorkSheet2.Cells(yLoc1, xLoc1).EntireRow.Borders(SpreadsheetGear.BordersIndex.EdgeTop).LineStyle = SpreadsheetGear.LineStyle.Double

            ' bandCount counts bands started since the last page break and starts at 0.
            Dim bandCount As Integer
            Dim NumberFormat As String
            Dim _multi As Integer
            Dim PicLeft As Integer
            Dim PicTop As Integer

            Dim RepChart As Chart

            ShapeArrayList = New ArrayList(RowCount)

            PicLeft = 10
            ' On-screen charts start below the report area, which grows by 85 pixels per KPI; for
            ' 4 KPIs the first row of charts is at 445.
            PicTop = 105 + 85 * RowCount

            ' The list is replaced on every run, so charts from an earlier run are no longer
            ' tracked here.
            If ArrRepChart Is Nothing Then
                ArrRepChart = New ArrayList
            End If
            ArrRepChart = New ArrayList
            ArrRepChartOrigin_X = New ArrayList
            ArrRepChartOrigin_Y = New ArrayList

            ' Each KPI block starts at row 3 + 5k: the title is in column 0, with period labels in
            ' that row, the first series one row down and the second series two rows down, from
            ' column 2 on.
            For k As Integer = 0 To RowCount - 1
                RepChart = CType(CreateRepChart(), Chart)
                ' The chart is new and empty; this clearing matches the series that the type
                ' choice fills below.
                If TypeComboBox.SelectedIndex = 0 Then
                    RepChart.Series("Series1").Points.Clear()
                    RepChart.Series("Series2").Points.Clear()
                ElseIf TypeComboBox.SelectedIndex = 1 Then
                    RepChart.Series("Series1").Points.Clear()
                ElseIf TypeComboBox.SelectedIndex = 2 Then
                    RepChart.Series("Series2").Points.Clear()
                ElseIf TypeComboBox.SelectedIndex = 3 Then
                    RepChart.Series("Series1").Points.Clear()
                    RepChart.Series("Series2").Points.Clear()
                End If

                YLoc2 = 3 + k * 5

                ' The KPI title comes from column 0 of the block's first row.
                RepChart.Titles("Title1").Text = Trim(WorkSheet2.Cells(YLoc2, 0).Text)


                For j As Integer = 0 To LastPeriodIndex

                    XLoc2 = j + 2
                    ' The axis format follows the number format of the first-series row, so the
                    ' last period column decides it for the whole chart.
                    NumberFormat = WorkSheet2.Cells(YLoc2 + 1, XLoc2).NumberFormat
                    If NumberFormat.Contains("$") Then
                        RepChart.ChartAreas("Default").AxisY.LabelStyle.Format = "C0"
                        _multi = 1
                    ElseIf NumberFormat.Contains("%") Then
                        ' Percent cells are plotted as read, so 0.25 shows as 25 % on the P0 axis.
                        RepChart.ChartAreas("Default").AxisY.LabelStyle.Format = "P0"
                        _multi = 1
                    Else
                        RepChart.ChartAreas("Default").AxisY.LabelStyle.Format = ""
                        _multi = 1
                    End If
                    If TypeComboBox.SelectedIndex = 0 Then 'actual and target
                        ' X labels are the period texts from the block's first row; cell values go
                        ' through Double.Parse, so a value that cannot be parsed throws and ends
                        ' the whole run in the Catch below.
                        RepChart.Series("Series1").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 1, XLoc2).Value)) * _multi))
                        RepChart.Series("Series2").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 2, XLoc2).Value)) * _multi))
                    ElseIf TypeComboBox.SelectedIndex = 1 Then
                        RepChart.Series("Series1").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 1, XLoc2).Value)) * _multi))
                    ElseIf TypeComboBox.SelectedIndex = 2 Then
                        ' Type 2 puts the first-series row, not the second, into Series2, the only
                        ' series enabled for that type.
                        RepChart.Series("Series2").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 1, XLoc2).Value)) * _multi))
                    ElseIf TypeComboBox.SelectedIndex = 3 Then 'actual and last period value
                        RepChart.Series("Series1").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 1, XLoc2).Value)) * _multi))
                        RepChart.Series("Series2").Points.AddXY(WorkSheet2.Cells(YLoc2, XLoc2).Text, (Double.Parse((WorkSheet2.Cells(YLoc2 + 2, XLoc2).Value)) * _multi))
                    End If
                Next

                Dim memoryStream As New MemoryStream
                ' The memory copy is embedded in the sheet below; the file copy, named by k, is
                ' what ExportToPowerpoint inserts as slide i.
                RepChart.SaveAsImage(memoryStream, ChartImageFormat.Bmp)
                RepChart.SaveAsImage(Application.StartupPath & "\TempPictures\KPI_" & k & ".bmp", ChartImageFormat.Bmp)

                ' After bandsPerPage bands, a page break is set at the row where the next band
                ' starts and the count restarts.
                If xLoc1 = 1 And bandCount = bandsPerPage Then
                    bandCount = 0
                    WorkSheet2.Cells(yLoc1, xLoc1).EntireRow.PageBreak = SpreadsheetGear.PageBreak.Manual
                End If
                Me.WorkbookView2.Controls.Add(RepChart)
                ArrRepChart.Add(RepChart)

                ' Three charts per row, 330 pixels apart, with rows 250 pixels apart; k = 4 with
                ' PicTop 445 gives (340, 695).
                RepChart.Location = New Point(PicLeft + 330 * (k Mod 3), PicTop + 250 * Math.Floor(k / 3)) 'store the left and top coordinates of the chart objects
                ArrRepChartOrigin_X.Add(PicLeft + 330 * (k Mod 3))
                ArrRepChartOrigin_Y.Add(PicTop + 250 * Math.Floor(k / 3))
                'insert image into spreadsheet
                xPos = WindowInfo2.ColumnToPoints(xLoc1)
                ' Pictures are placed at xLoc1 columns and yLoc1 rows on the sheet, independent of
                ' the on-screen layout.
                yPos = WindowInfo2.RowToPoints(yLoc1)

                Dim miPict1 As IShape = WorkSheet2.Shapes.AddPicture(memoryStream.GetBuffer, xPos, yPos, RepChart.Width, RepChart.Height)
                miPict1.Select(True)
                miPict1.Locked = True
                ' Pictures are added hidden and locked; ExportToExcel calls
                ' SetRepShapeVisibility(True) before saving and SetRepShapeVisibility(False)
                ' afterwards.
                miPict1.Visible = False
                Me.ShapeArrayList.Add(miPict1)

                ' Column position cycles 1, 7.5, 14; after the third picture the band moves down
                ' 19 rows and returns to column 1, so each band holds three pictures.
                If xLoc1 = 1 Then
                    bandCount = bandCount + 1
                    xLoc1 = xLoc1 + 6.5
                ElseIf xLoc1 = 7.5 Then
                    xLoc1 = xLoc1 + 6.5
                Else
                    yLoc1 = yLoc1 + 19
                    xLoc1 = 1
                End If

            Next k

            ' A partly filled last band has not advanced the row yet, so it moves 20 rows to keep
            ' the marker below the pictures.
            If Not (xLoc1 = 1) Then
                yLoc1 = yLoc1 + 20
            End If

            EndRowOfReport = yLoc1
            WorkSheet2.Cells(EndRowOfReport, 1).Font.Color = System.Drawing.Color.White
            ' White "End" text marks where the chart area ends.
            WorkSheet2.Cells(EndRowOfReport, 1).Value = "End"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GenReportCharts", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.WorkbookView2.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Builds an empty two-series chart, 300 by 236 pixels, whose series type and legend texts come
    ''' from the current form selections; GenReportCharts fills the points.
    ''' </summary>
    Private Function CreateRepChart()

        Dim RepChart As New Chart

        RepChart.Tag = "RepChart"

        RepChart.Palette = ChartColorPalette.Dundas
        RepChart.BorderStyle = ChartDashStyle.Solid
        RepChart.BorderLineColor = Color.Black
        RepChart.BackColor = Color.White

        RepChart.Series.Add("Series1")
        RepChart.Series.Add("Series2")


        RepChart.ChartAreas.Add("Default")
        RepChart.Titles.Add("Title1")

        RepChart.Legends("Default").Docking = LegendDocking.Bottom
        RepChart.Legends("Default").Alignment = StringAlignment.Center

        RepChart.Width = 300
        RepChart.Height = 236

        ' Only the first checked graph type is used, so at least one must be checked; with none
        ' checked the indexing throws. Indices 1 and 3 both give columns.
        Select Case GraphTypeCheckedListBox.CheckedIndices(0)
            Case 0
                RepChart.Series("Series1").Type = SeriesChartType.Line
                RepChart.Series("Series2").Type = SeriesChartType.Line
            Case 1
                RepChart.Series("Series1").Type = SeriesChartType.Column
                RepChart.Series("Series2").Type = SeriesChartType.Column
            Case 2
                RepChart.Series("Series1").Type = SeriesChartType.Area
                RepChart.Series("Series2").Type = SeriesChartType.Area
            Case 3
                RepChart.Series("Series1").Type = SeriesChartType.Column
                RepChart.Series("Series2").Type = SeriesChartType.Column
        End Select

        ' When one period is selected, both series are columns whatever graph type is checked.
        If SelectedIndexOfStartPeriod = SelectedIndexOfEndPeriod Then
            RepChart.Series("Series1").Type = SeriesChartType.Column
            RepChart.Series("Series2").Type = SeriesChartType.Column
        End If

        RepChart.ChartAreas("Default").AxisX.LabelStyle.Interval = 1
        RepChart.ChartAreas("Default").AxisX.LabelStyle.Font = New Font("Arial", 7)
        ' Period labels are drawn vertically, one for every point, in 7-point text.
        RepChart.ChartAreas("Default").AxisX.LabelStyle.FontAngle = -90

        RepChart.ChartAreas("Default").AxisX.MajorGrid.Interval = 1
        RepChart.ChartAreas("Default").AxisY.LabelStyle.Font = New Font("Arial", 7)

        ' Type choice: 0 shows both series, 1 only Series1, 2 only Series2, and 3 both with the
        ' second labelled "Last Year"; GenReportCharts fills points with the same index mapping.
        If TypeComboBox.SelectedIndex = 0 Then 'actual and target
            RepChart.Series("Series1").LegendText = TermActual
            RepChart.Series("Series2").LegendText = TermTarget
            RepChart.Series("Series1").Enabled = True
            RepChart.Series("Series2").Enabled = True

        ElseIf TypeComboBox.SelectedIndex = 1 Then
            RepChart.Series("Series1").LegendText = TermActual
            RepChart.Series("Series1").Enabled = True
            RepChart.Series("Series2").Enabled = False
        ElseIf TypeComboBox.SelectedIndex = 2 Then
            RepChart.Series("Series2").LegendText = TermTarget
            RepChart.Series("Series1").Enabled = False
            RepChart.Series("Series2").Enabled = True

        ElseIf TypeComboBox.SelectedIndex = 3 Then 'actual and last year value

            RepChart.Series("Series1").LegendText = TermActual
            RepChart.Series("Series2").LegendText = "Last Year"
            RepChart.Series("Series1").Enabled = True
            RepChart.Series("Series2").Enabled = True

        End If

        Return RepChart

    End Function

    ''' <summary>
    ''' Same chart shape as CreateRepChart but always drawn as lines, with series chosen by the
    ''' tool-strip mode, whose order differs: 0 Series1 only, 1 Series2 only, 2 both, 3 both with
    ''' "Last Year".
    ''' </summary>
    Private Function CreateKPIChart()

        Dim KPIChart As New Chart

        KPIChart.Tag = "KPIChart"
        KPIChart.Palette = ChartColorPalette.Dundas
        KPIChart.BorderStyle = ChartDashStyle.Solid
        KPIChart.BorderLineColor = Color.Black
        KPIChart.BackColor = Color.White

        KPIChart.Series.Add("Series1")
        KPIChart.Series.Add("Series2")


        KPIChart.ChartAreas.Add("Default")

        KPIChart.Titles.Add("Title1")
        KPIChart.Legends("Default").Docking = LegendDocking.Bottom
        KPIChart.Legends("Default").Alignment = StringAlignment.Center

        KPIChart.Width = 300
        KPIChart.Height = 236

        KPIChart.Series("Series1").Type = SeriesChartType.Line
        KPIChart.Series("Series2").Type = SeriesChartType.Line

        KPIChart.ChartAreas("Default").AxisX.LabelStyle.Interval = 1
        KPIChart.ChartAreas("Default").AxisX.LabelStyle.Font = New Font("Arial", 7)
        KPIChart.ChartAreas("Default").AxisX.LabelStyle.FontAngle = -90
        KPIChart.ChartAreas("Default").AxisX.MajorGrid.Interval = 1

        KPIChart.ChartAreas("Default").AxisY.LabelStyle.Font = New Font("Arial", 7)

        If ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0 Then 'actual
            KPIChart.Series("Series1").LegendText = TermActual
            KPIChart.Series("Series1").Enabled = True
            KPIChart.Series("Series2").Enabled = False


        ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 1 Then 'target
            KPIChart.Series("Series2").LegendText = TermTarget
            KPIChart.Series("Series1").Enabled = False
            KPIChart.Series("Series2").Enabled = True

        ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 2 Then 'actual and target
            KPIChart.Series("Series1").LegendText = TermActual
            KPIChart.Series("Series2").LegendText = TermTarget
            KPIChart.Series("Series1").Enabled = True
            KPIChart.Series("Series2").Enabled = True

        ElseIf ShowKPIChartsModeToolStripComboBox.SelectedIndex = 3 Then 'actual and last year value

            KPIChart.Series("Series1").LegendText = TermActual
            KPIChart.Series("Series2").LegendText = "Last Year"
            KPIChart.Series("Series1").Enabled = True
            KPIChart.Series("Series2").Enabled = True

        End If

        Return KPIChart

    End Function

    ''' <summary>
    ''' Sets Formatstring from the KPIID row of the Setup sheet: column 5 gives the unit and column
    ''' 6 the decimal places, both one row below the KPI index.
    ''' </summary>
    Private Sub getformat()
        Me.WorkbookView1.GetLock()
        Try

            Dim unit As String
            Dim preci As String

            unit = CStr(workbook.Worksheets("Setup").Cells(KPIID + 1, 5).Value)
            preci = CStr(workbook.Worksheets("Setup").Cells(KPIID + 1, 6).Value)

            '--this part gets the formatstring for the chart y axis
            Select Case unit

                Case "currency"

                    ' Only "2" and "1" add decimals; any other precision gives whole numbers, so
                    ' currency with "1" shows -1234.5 as ($1,234.5).
                    If preci = "2" Then
                        Me.Formatstring = "$#,##0.00;($#,##0.00)"

                    ElseIf preci = "1" Then
                        Me.Formatstring = "$#,##0.0;($#,##0.0)"

                    Else
                        Me.Formatstring = "$#,##0;($#,##0)"

                    End If

                Case "percent"
                    If preci = "2" Then
                        Me.Formatstring = "0.00%;(0.00%)"
                    ElseIf preci = "1" Then
                        Me.Formatstring = "0.0%;(0.0%)"
                    Else
                        Me.Formatstring = "0%;(0%)"
                    End If

                ' Any unit other than "currency" or "percent" gives a plain grouped number.
                Case Else 'number only
                    If preci = "2" Then
                        Me.Formatstring = "#,##0.00;(#,##0.00)"
                    ElseIf preci = "1" Then
                        Me.Formatstring = "#,##0.0;(#,##0.0)"
                    Else
                        Me.Formatstring = "#,##0;(#,##0)"
                    End If
            End Select
        Finally
            Me.WorkbookView1.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Same unit and precision mapping as getformat, but for the given index; it returns the format
    ''' and leaves Formatstring unchanged.
    ''' </summary>
    Private Function GetFormat2(ByVal KPIIdx As Integer) As String
        Dim tmpFormatstring As String = String.Empty
        Me.WorkbookView1.GetLock()
        Try

            Dim unit As String
            Dim preci As String

            unit = CStr(workbook.Worksheets("Setup").Cells(KPIIdx + 1, 5).Value)
            preci = CStr(workbook.Worksheets("Setup").Cells(KPIIdx + 1, 6).Value)

            Select Case unit
                Case "currency"
                    If preci = "2" Then
                        tmpFormatstring = "$#,##0.00;($#,##0.00)"
                    ElseIf preci = "1" Then
                        tmpFormatstring = "$#,##0.0;($#,##0.0)"
                    Else
                        tmpFormatstring = "$#,##0;($#,##0)"
                    End If

                Case "percent"
                    If preci = "2" Then
                        tmpFormatstring = "0.00%;(0.00%)"
                    ElseIf preci = "1" Then
                        tmpFormatstring = "0.0%;(0.0%)"
                    Else
                        tmpFormatstring = "0%;(0%)"
                    End If

                Case Else
                    If preci = "2" Then
                        tmpFormatstring = "#,##0.00;(#,##0.00)"
                    ElseIf preci = "1" Then
                        tmpFormatstring = "#,##0.0;(#,##0.0)"
                    Else
                        tmpFormatstring = "#,##0;(#,##0)"
                    End If

            End Select
            ' Returning inside Try still runs Finally, so the view lock is released.
            Return tmpFormatstring
        Finally
            Me.WorkbookView1.ReleaseLock()
        End Try


    End Function

    ''' <summary>
    ''' Builds a new PowerPoint deck with a title slide and one text-and-chart slide per KPI, using
    ''' the bitmaps saved by GenReportCharts, so that must have run first with the same RowCount;
    ''' then applies a template and saves to the given path.
    ''' </summary>
    Private Sub ExportToPowerpoint(ByVal ExportedPPTFileName As String)
        Me.WorkbookView1.GetLock()
        Me.WorkbookView2.GetLock()

        Try

            Dim PicLeft As Double
            Dim PicTop As Double
            Dim PicWidth As Double
            Dim PicHeight As Double
            Dim ColToPick As Integer
            Dim slideTitle As String
            Dim slideBody As String
            Dim notes As String
            Dim varianceOption As Long
            Dim CustomLayout As PowerPoint.CustomLayout

            Dim pptApp As New PowerPoint.Application
            pptApp.WindowState = PowerPoint.PpWindowState.ppWindowMaximized
            pptApp.Activate()
            Dim newPres As PowerPoint.Presentation = pptApp.Presentations.Add(office.MsoTriState.msoTrue)

            newPres.Windows.Application.ActiveWindow.ViewType = PowerPoint.PpViewType.ppViewNormal
            ' Title slide: its first placeholder gets the deck title and the second gets the
            ' selected period range.
            CustomLayout = newPres.SlideMaster.CustomLayouts.Item(PowerPoint.PpSlideLayout.ppLayoutTitle)


            Dim newSlide_Title As PowerPoint.Slide = newPres.Slides.AddSlide(1, CustomLayout)
            newSlide_Title.Shapes.Item(1).TextFrame.TextRange.Text = "Business Scorecard"

            slideBody = "Period " & Me.StartPeriodComboBox.SelectedItem.ToString & " - " & Me.EndPeriodComboBox.SelectedItem.ToString
            newSlide_Title.Shapes.Item(2).TextFrame.TextRange.Text = slideBody

            For i As Integer = 0 To RowCount - 1
                ' A zero in this Setup cell labels the extra figure "% of Target"; any other value
                ' labels it "Variance".
                varianceOption = CType(Me.workbook.Worksheets("Setup").Cells(46, 7).Value, Long)
                ' Cell (1, 0) holds a column number; the totals are read from the column before
                ' it.
                ColToPick = CType(WorkSheet2.Cells(1, 0).Value, Integer)
                ' For KPI i the rows are derived from the block start 3 + 5i: the title at 3 + 5i,
                ' the total at 4 + 5i, and the extra figure at 6 + 5i; for i = 1 these are rows 8,
                ' 9 and 11.
                notes = WorkSheet2.Cells(5 + i * 5 - 1, ColToPick - 1).Text
                slideBody = "Total achieved : " & notes
                If TypeComboBox.SelectedIndex = 0 Then
                    notes = WorkSheet2.Cells(5 + i * 5 - 1 + 2, ColToPick - 1).Text
                    If varianceOption = 0 Then
                        slideBody = slideBody & vbCr & "% of Target : " & notes
                    Else
                        slideBody = slideBody & vbCr & "Variance : " & notes
                    End If
                End If
                slideTitle = CStr("'" & WorkSheet2.Cells(5 + i * 5 - 2, 0).Value & "'")
                ' The period range comes from the stored start and end indices, so these must
                ' match the combo boxes before the call.
                notes = "Review of " & slideTitle & " for the period '" & Me.StartPeriodComboBox.Items.Item(Me.SelectedIndexOfStartPeriod).ToString & "-" & Me.EndPeriodComboBox.Items.Item(Me.SelectedIndexOfEndPeriod).ToString & "'"

                CustomLayout = newPres.SlideMaster.CustomLayouts.Item(PowerPoint.PpSlideLayout.ppLayoutTextAndChart)

                ' Position i + 2, because the title slide is slide 1.
                Dim newSlide_KPIAndGraph As PowerPoint.Slide = newPres.Slides.AddSlide(i + 2, CustomLayout)
                newSlide_KPIAndGraph.Shapes.Item(1).TextFrame.TextRange.Text = slideTitle
                newSlide_KPIAndGraph.Shapes.Item(3).TextFrame.TextRange.Text = notes & vbCr & slideBody
                newSlide_KPIAndGraph.Shapes.Item(3).TextFrame.TextRange.Font.Size = 25

                ' The layout's chart placeholder gives the picture's position and size and is then
                ' deleted, so the bitmap takes its place.
                PicLeft = newSlide_KPIAndGraph.Shapes.Placeholders(5).Left
                PicTop = newSlide_KPIAndGraph.Shapes.Placeholders(5).Top
                PicWidth = newSlide_KPIAndGraph.Shapes.Placeholders(5).Width
                PicHeight = newSlide_KPIAndGraph.Shapes.Placeholders(5).Height
                newSlide_KPIAndGraph.Shapes.Placeholders(5).Delete()
                ' The picture is embedded in the deck, not linked to the temporary file.
                newSlide_KPIAndGraph.Shapes.AddPicture(Application.StartupPath & "\TempPictures\KPI_" & i & ".bmp", office.MsoTriState.msoFalse, office.MsoTriState.msoTrue, PicLeft, PicTop, PicWidth, PicHeight)

            Next

            ' The template is applied after all slides are built, from a fixed file in the startup
            ' folder.
            newPres.ApplyTemplate(Application.StartupPath & "\Summary of Results.pot")


            newPres.SaveAs(ExportedPPTFileName, PowerPoint.PpSaveAsFileType.ppSaveAsDefault, office.MsoTriState.msoTriStateMixed)
            newSlide_Title = Nothing
            newPres = Nothing
            ' Only the references are dropped; the PowerPoint window stays open.
            pptApp = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.WorkbookView1.ReleaseLock()
            Me.WorkbookView2.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Saves workbook2 as an Excel 97 file with the report pictures made visible for the save, then
    ''' opens the file with its associated program only if the save succeeded.
    ''' </summary>
    Private Sub ExportToExcel(ByVal ExportedXLSFileName As String)

        ' Store excel file to local disk
        Dim SaveSuccessful As Boolean

        SaveSuccessful = False

        WorkbookView2.GetLock() 'must lock excel export to prevent code running while screen is being updated
        Try
            SetRepShapeVisibility(True)

            workbook2.SaveAs(ExportedXLSFileName, SpreadsheetGear.FileFormat.XLS97)
            SaveSuccessful = True
        Catch w As Win32Exception
            SaveSuccessful = False
            MessageBox.Show(w.Message & vbCrLf & "[" & ExportedXLSFileName & "]", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Catch x As Exception
            SaveSuccessful = False
            MessageBox.Show(x.Message, MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            ' Runs on success and on failure, so the shape visibility is restored and the lock
            ' released before the file is opened.
            SetRepShapeVisibility(False)
            WorkbookView2.ReleaseLock()

            If SaveSuccessful Then
                Start(ExportedXLSFileName)
            End If

        End Try

    End Sub

End Class
