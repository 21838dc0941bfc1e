Option Strict Off
Imports System.Runtime.InteropServices
Imports System.IO


Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Imports Microsoft.Office.Core
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Imports Dundas.Charting.WinControl



Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Form Variables"

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Each chart goes through three steps in a fixed order: resize to its "_Add" cell span, render
    ''' into a new stream at that size, then resize back to its on-screen span scaled by ColRate and
    ''' RowRate. Rendering before the resize-back matters, since SaveAsImage draws at the chart's
    ''' current size. Example: if ColumnToPoints gives 100 for Chart5_CurCol_Add and 340 for
    ''' Chart5_NextCol_Add, Chart5 is 240 wide when rendered.
    ''' </summary>
    Private Sub PopulateMemStreamsWithCharts()

        Chart5.Width = CInt(WindowInfo.ColumnToPoints(Chart5_NextCol_Add) - WindowInfo.ColumnToPoints(Chart5_CurCol_Add))
        Chart5.Height = CInt(WindowInfo.RowToPoints(Chart5_NextRow_Add) - WindowInfo.RowToPoints(Chart5_CurRow_Add))
        ' The same span is stored so CopyAndPasteCharts can size the picture to match the rendered
        ' image.
        Chart5_ADD_Width = CInt(WindowInfo.ColumnToPoints(Chart5_NextCol_Add) - WindowInfo.ColumnToPoints(Chart5_CurCol_Add))
        Chart5_ADD_Height = CInt(WindowInfo.RowToPoints(Chart5_NextRow_Add) - WindowInfo.RowToPoints(Chart5_CurRow_Add))

        Chart2.Width = CInt(WindowInfo.ColumnToPoints(Chart2_NextCol_Add) - WindowInfo.ColumnToPoints(Chart2_CurCol_Add))
        Chart2.Height = CInt(WindowInfo.RowToPoints(Chart2_NextRow_Add) - WindowInfo.RowToPoints(Chart2_CurRow_Add))
        Chart2_ADD_Width = CInt(WindowInfo.ColumnToPoints(Chart2_NextCol_Add) - WindowInfo.ColumnToPoints(Chart2_CurCol_Add))
        Chart2_ADD_Height = CInt(WindowInfo.RowToPoints(Chart2_NextRow_Add) - WindowInfo.RowToPoints(Chart2_CurRow_Add))


        Chart3.Width = CInt(WindowInfo.ColumnToPoints(Chart3_NextCol_Add) - WindowInfo.ColumnToPoints(Chart3_CurCol_Add))
        Chart3.Height = CInt(WindowInfo.RowToPoints(Chart3_NextRow_Add) - WindowInfo.RowToPoints(Chart3_CurRow_Add))
        Chart3_ADD_Width = CInt(WindowInfo.ColumnToPoints(Chart3_NextCol_Add) - WindowInfo.ColumnToPoints(Chart3_CurCol_Add))
        Chart3_ADD_Height = CInt(WindowInfo.RowToPoints(Chart3_NextRow_Add) - WindowInfo.RowToPoints(Chart3_CurRow_Add))

        Chart4.Width = CInt(WindowInfo.ColumnToPoints(Chart4_NextCol_Add) - WindowInfo.ColumnToPoints(Chart4_CurCol_Add))
        Chart4.Height = CInt(WindowInfo.RowToPoints(Chart4_NextRow_Add) - WindowInfo.RowToPoints(Chart4_CurRow_Add))
        Chart4_ADD_Width = CInt(WindowInfo.ColumnToPoints(Chart4_NextCol_Add) - WindowInfo.ColumnToPoints(Chart4_CurCol_Add))
        Chart4_ADD_Height = CInt(WindowInfo.RowToPoints(Chart4_NextRow_Add) - WindowInfo.RowToPoints(Chart4_CurRow_Add))

        Chart6.Width = CInt(WindowInfo.ColumnToPoints(Chart6_NextCol_Add) - WindowInfo.ColumnToPoints(Chart6_CurCol_Add))
        Chart6.Height = CInt(WindowInfo.RowToPoints(Chart6_NextRow_Add) - WindowInfo.RowToPoints(Chart6_CurRow_Add))
        Chart6_ADD_Width = CInt(WindowInfo.ColumnToPoints(Chart6_NextCol_Add) - WindowInfo.ColumnToPoints(Chart6_CurCol_Add))
        Chart6_ADD_Height = CInt(WindowInfo.RowToPoints(Chart6_NextRow_Add) - WindowInfo.RowToPoints(Chart6_CurRow_Add))

        ' New streams on every call, so images from an earlier call are never mixed with the
        ' current ones.
        MemStream5_ADD = New System.IO.MemoryStream
        MemStream2_ADD = New System.IO.MemoryStream
        MemStream3_ADD = New System.IO.MemoryStream
        MemStream4_ADD = New System.IO.MemoryStream
        MemStream6_ADD = New System.IO.MemoryStream

        Chart5.SaveAsImage(MemStream5_ADD, Dundas.Charting.WinControl.ChartImageFormat.Bmp)
        Chart2.SaveAsImage(MemStream2_ADD, Dundas.Charting.WinControl.ChartImageFormat.Bmp)
        Chart3.SaveAsImage(MemStream3_ADD, Dundas.Charting.WinControl.ChartImageFormat.Bmp)
        Chart4.SaveAsImage(MemStream4_ADD, Dundas.Charting.WinControl.ChartImageFormat.Bmp)
        Chart6.SaveAsImage(MemStream6_ADD, Dundas.Charting.WinControl.ChartImageFormat.Bmp)

        ' Each point offset is scaled before subtracting, which equals (next − cur) × ColRate;
        ' with offsets 100 and 340 and ColRate 1.5 the width is 510 − 150 = 360, and CInt rounds
        ' any fraction.
        Chart5.Width = CInt(WindowInfo.ColumnToPoints(Chart5_NextCol) * ColRate - WindowInfo.ColumnToPoints(Chart5_CurCol) * ColRate)
        Chart5.Height = CInt(WindowInfo.RowToPoints(Chart5_NextRow) * RowRate - WindowInfo.RowToPoints(Chart5_CurRow) * RowRate)


        Chart2.Width = CInt(WindowInfo.ColumnToPoints(Chart2_NextCol) * ColRate - WindowInfo.ColumnToPoints(Chart2_CurCol) * ColRate)
        Chart2.Height = CInt(WindowInfo.RowToPoints(Chart2_NextRow) * RowRate - WindowInfo.RowToPoints(Chart2_CurRow) * RowRate)

        Chart3.Width = CInt(WindowInfo.ColumnToPoints(Chart3_NextCol) * ColRate - WindowInfo.ColumnToPoints(Chart3_CurCol) * ColRate)
        Chart3.Height = CInt(WindowInfo.RowToPoints(Chart3_NextRow) * RowRate - WindowInfo.RowToPoints(Chart3_CurRow) * RowRate)

        Chart4.Width = CInt(WindowInfo.ColumnToPoints(Chart4_NextCol) * ColRate - WindowInfo.ColumnToPoints(Chart4_CurCol) * ColRate)
        Chart4.Height = CInt(WindowInfo.RowToPoints(Chart4_NextRow) * RowRate - WindowInfo.RowToPoints(Chart4_CurRow) * RowRate)

        Chart6.Width = CInt(WindowInfo.ColumnToPoints(Chart6_NextCol) * ColRate - WindowInfo.ColumnToPoints(Chart6_CurCol) * ColRate)
        Chart6.Height = CInt(WindowInfo.RowToPoints(Chart6_NextRow) * RowRate - WindowInfo.RowToPoints(Chart6_CurRow) * RowRate)
        Chart6_DRAW_Height = CInt(WindowInfo.RowToPoints(Chart6_NextRow) * RowRate - WindowInfo.RowToPoints(Chart6_CurRow) * RowRate)

    End Sub

    ''' <summary>
    ''' Same render-then-restore sequence as PopulateMemStreamsWithCharts, for the single gauge:
    ''' size to the "_Add" span, render a BMP into a new stream, then resize to the span scaled by
    ''' ColRate and RowRate.
    ''' </summary>
    Private Sub PopulateMemStreamsWithGauges()

        GaugeContainer1.Width = CInt(WindowInfo.ColumnToPoints(Gauge1_NextCol_Add) - WindowInfo.ColumnToPoints(Gauge1_CurCol_Add))
        GaugeContainer1.Height = CInt(WindowInfo.RowToPoints(Gauge1_NextRow_Add) - WindowInfo.RowToPoints(Gauge1_CurRow_Add))
        GaugeContainer1_ADD_Width = CInt(WindowInfo.ColumnToPoints(Gauge1_NextCol_Add) - WindowInfo.ColumnToPoints(Gauge1_CurCol_Add))
        GaugeContainer1_ADD_Height = CInt(WindowInfo.RowToPoints(Gauge1_NextRow_Add) - WindowInfo.RowToPoints(Gauge1_CurRow_Add))

        MemStreamG1_ADD = New System.IO.MemoryStream

        GaugeContainer1.SaveAsImage(MemStreamG1_ADD, Dundas.Gauges.WinControl.GaugeImageFormat.Bmp)

        GaugeContainer1.Width = CInt(WindowInfo.ColumnToPoints(Gauge1_NextCol) * ColRate - WindowInfo.ColumnToPoints(Gauge1_CurCol) * ColRate)
        GaugeContainer1.Height = CInt(WindowInfo.RowToPoints(Gauge1_NextRow) * RowRate - WindowInfo.RowToPoints(Gauge1_CurRow) * RowRate)

    End Sub

    ''' <summary>
    ''' Rebuilds the chart pictures on the sheet: renders all charts first so streams and "_ADD"
    ''' sizes are current, removes the previous pictures so repeated calls do not stack copies, adds
    ''' one picture per chart, and leaves them all hidden.
    ''' </summary>
    Private Sub CopyAndPasteCharts()

        PopulateMemStreamsWithCharts()

        ' The Nothing checks cover the first call, when no pictures exist yet.
        If shape5 IsNot Nothing Then shape5.Delete()
        If shape2 IsNot Nothing Then shape2.Delete()
        If shape3 IsNot Nothing Then shape3.Delete()
        If shape4 IsNot Nothing Then shape4.Delete()
        If shape6 IsNot Nothing Then shape6.Delete()

        ' The picture's top-left corner is the point offset of the chart's "_CurCol_Add" column
        ' and "_CurRow_Add" row, and its size is the span recorded while rendering.
        shape5 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStream5_ADD.GetBuffer, WindowInfo.ColumnToPoints(Chart5_CurCol_Add), WindowInfo.RowToPoints(Chart5_CurRow_Add), Chart5_ADD_Width, Chart5_ADD_Height)

        shape2 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStream2_ADD.GetBuffer, WindowInfo.ColumnToPoints(Chart2_CurCol_Add), WindowInfo.RowToPoints(Chart2_CurRow_Add), Chart2_ADD_Width, Chart2_ADD_Height)

        shape3 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStream3_ADD.GetBuffer, WindowInfo.ColumnToPoints(Chart3_CurCol_Add), WindowInfo.RowToPoints(Chart3_CurRow_Add), Chart3_ADD_Width, Chart3_ADD_Height)

        shape4 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStream4_ADD.GetBuffer, WindowInfo.ColumnToPoints(Chart4_CurCol_Add), WindowInfo.RowToPoints(Chart4_CurRow_Add), Chart4_ADD_Width, Chart4_ADD_Height)

        shape6 = workbook.Worksheets("ScorecardCurrent").Shapes.AddPicture(MemStream6_ADD.GetBuffer, WindowInfo.ColumnToPoints(Chart6_CurCol_Add), WindowInfo.RowToPoints(Chart6_CurRow_Add), Chart6_ADD_Width, Chart6_ADD_Height)


        ' New pictures always start hidden; a later SetShapeVisibility(True) reveals them.
        SetShapeVisibility(False)

    End Sub

    ''' <summary>
    ''' Needs all five shapes to exist, so CopyAndPasteCharts must have run first. Shown is passed
    ''' ByVal, so forcing it to False only affects shape6 and not the caller.
    ''' </summary>
    Private Sub SetShapeVisibility(ByVal Shown As Boolean)

        shape5.Visible = Shown
        shape2.Visible = Shown
        shape3.Visible = Shown
        shape4.Visible = Shown
        ' Placed after the first four assignments so only shape6 is affected by the fiscal-year
        ' flag.
        If IsCurDateOutOfFY Then Shown = False
        shape6.Visible = Shown

    End Sub


    ''' <summary>
    ''' Refills each chart's "Series1" from fixed cell blocks on "ScorecardCurrent", picked by the
    ''' chart's Name. Every cell pair becomes one point, with empty or non-numeric Y values plotted
    ''' as 0, so a chart always gets the same number of points whatever the cells hold.
    ''' </summary>
    Private Sub UpdateCharts()

        Dim i As Integer
        Dim Chart As Chart
        Dim FormatString As String
        Dim XAxisValue As String = String.Empty
        Dim YAxisValue As String = String.Empty
        Dim YMultiplier As Integer
        Dim iRow As Integer

        ' The view lock is held for all the cell reads; the Finally block releases it even when an
        ' error is caught.
        WorkbookView1.GetLock()

        Try

            For i = 1 To ChartCol.Count
                Chart = ChartCol(i)
                Select Case Chart.Name

                    Case "Chart5"
                        Chart.Series("Series1").Points.Clear()
                        ' Chart5 reads row indexes 65 down to 46, so its 20 points appear in
                        ' reverse order to the rows; X comes from column index 14 and Y from 15.
                        For iRow = 65 To 46 Step -1
                            ' Option Strict Off lets the cell value be assigned to a String, so a
                            ' number becomes its text and an empty cell becomes Nothing, which the
                            ' IsNullOrEmpty checks catch.
                            XAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 14).Value
                            YAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 15).Value

                            ' Only Chart5 and Chart6 replace an empty X label with a single space;
                            ' the other charts pass the label through as read.
                            If String.IsNullOrEmpty(XAxisValue) Then XAxisValue = " "
                            If String.IsNullOrEmpty(YAxisValue) Then
                                Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                            Else
                                ' Y is plotted as read, so a cell holding 0.25 shows as 25 % on the
                                ' P0 axis; text that is not numeric plots as 0.
                                If IsNumeric(YAxisValue) Then
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, Double.Parse(YAxisValue))
                                Else
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                                End If
                            End If
                        Next

                    Case "Chart6"
                        Chart.Series("Series1").Points.Clear()
                        ' Chart6 reads the same row indexes as Chart5 but in ascending order, with
                        ' X from column index 10 and Y from 11.
                        For iRow = 46 To 65
                            XAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 10).Value
                            YAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 11).Value

                            If String.IsNullOrEmpty(XAxisValue) Then XAxisValue = " "
                            If String.IsNullOrEmpty(YAxisValue) Then
                                Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                            Else
                                If IsNumeric(YAxisValue) Then
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, Double.Parse(YAxisValue))
                                Else
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                                End If
                            End If
                        Next

                    Case "Chart2"
                        ' The axis label format follows the format string GetFormat2 returns for a
                        ' fixed cell; "$" is tested before "%", so a format holding both is
                        ' treated as currency with a multiplier of 1.
                        FormatString = GetFormat2(workbook.Worksheets("ScorecardCurrent").Cells(23, 2).Value)
                        If (FormatString.Contains("$")) Then
                            'Change the format string ("P0") below to associate the Unit of Measure and Data type
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "C0"
                            YMultiplier = 1
                        ElseIf (FormatString.Contains("%")) Then
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "P0"
                            ' P0 multiplies by 100 itself, so the cell value is plotted as read,
                            ' e.g. 0.4 shows as 40 %.
                            YMultiplier = 1
                        Else
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = ""
                            YMultiplier = 1
                        End If

                        Chart.Series("Series1").Points.Clear()
                        ' Twelve points from row indexes 4 to 15, X from column index 8 and Y from
                        ' 9, scaled by the multiplier chosen above.
                        For iRow = 4 To 15
                            XAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 8).Value
                            YAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 9).Value

                            If String.IsNullOrEmpty(YAxisValue) Then
                                Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                            Else
                                If IsNumeric(YAxisValue) Then
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, Double.Parse(YAxisValue) * YMultiplier)
                                Else
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                                End If
                            End If
                        Next

                    Case "Chart3"
                        ' Chart3 takes its format from cell (28, 2) and its data from columns 11
                        ' and 12 of the same twelve rows.
                        FormatString = GetFormat2(workbook.Worksheets("ScorecardCurrent").Cells(28, 2).Value)
                        If (FormatString.Contains("$")) Then
                            'Change the format string ("P0") below to associate the Unit of Measure and Data type
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "C0"
                            YMultiplier = 1
                        ElseIf (FormatString.Contains("%")) Then
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "P0"
                            YMultiplier = 1
                        Else
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = ""
                            YMultiplier = 1
                        End If

                        Chart.Series("Series1").Points.Clear()
                        For iRow = 4 To 15
                            XAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 11).Value
                            YAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 12).Value

                            If String.IsNullOrEmpty(YAxisValue) Then
                                Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                            Else
                                If IsNumeric(YAxisValue) Then
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, Double.Parse(YAxisValue) * YMultiplier)
                                Else
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                                End If
                            End If
                        Next

                    Case "Chart4"
                        ' Chart4 takes its format from cell (37, 2) and its data from columns 14
                        ' and 15 of the same twelve rows.
                        FormatString = GetFormat2(workbook.Worksheets("ScorecardCurrent").Cells(37, 2).Value)
                        If (FormatString.Contains("$")) Then
                            'Change the format string ("P0") below to associate the Unit of Measure and Data type
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "C0"
                            YMultiplier = 1
                        ElseIf (FormatString.Contains("%")) Then
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = "P0"
                            YMultiplier = 1
                        Else
                            Chart.ChartAreas("Default").AxisY.LabelStyle.Format = ""
                            YMultiplier = 1
                        End If

                        Chart.Series("Series1").Points.Clear()
                        For iRow = 4 To 15
                            XAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 14).Value
                            YAxisValue = workbook.Worksheets("ScorecardCurrent").Cells(iRow, 15).Value

                            If String.IsNullOrEmpty(YAxisValue) Then
                                Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                            Else
                                If IsNumeric(YAxisValue) Then
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, Double.Parse(YAxisValue) * YMultiplier)
                                Else
                                    Chart.Series("Series1").Points.AddXY(XAxisValue, 0)
                                End If
                            End If
                        Next

                    ' An item whose name matches none of the five charts stops the whole loop, so
                    ' charts later in ChartCol are left unchanged.
                    Case Else
                        Exit For
                End Select
            Next

        Catch ex As Exception
            ' Shows the last X and Y text read before the failure, then the error; points already
            ' added before the error stay in the series.
            MessageBox.Show("XAxis:" & XAxisValue & "-YAxis:" & YAxisValue)
            MessageBox.Show(ex.Message, "Error in UpdateCharts", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            WorkbookView1.ReleaseLock()
        End Try

    End Sub


    ''' <summary>
    ''' Clears each list before adding, so calling again does not duplicate entries; the labels use
    ''' TermActual and TermTarget as they are at call time, so calling again after those change
    ''' rebuilds the labels. Only the bulk-data and chart-mode lists get a selection here, both set
    ''' to their first entry.
    ''' </summary>
    Public Sub PopulateComboBoxes()
        CoachModeToolStripComboBox.Items.Clear()
        With CoachModeToolStripComboBox
            .Items.Add("Active Coach")
            .Items.Add("Silent Coach")
            .Items.Add("Coach Off")
        End With

        BulkDataToolStripComboBox.Items.Clear()
        With BulkDataToolStripComboBox
            .Items.Add("Display " & TermActual & " Data")
            .Items.Add("Display " & TermTarget & " Data")
            .Items.Add("Display " & TermActual & " & " & TermTarget)
        End With
        BulkDataToolStripComboBox.SelectedIndex = 0


        ShowKPIChartsToolStripComboBox.Items.Clear()
        With ShowKPIChartsToolStripComboBox
            .Items.Add("3 Months")
            .Items.Add("6 Months")
            .Items.Add("9 Months")
            .Items.Add("12 Months")
        End With

        ShowKPIChartsModeToolStripComboBox.Items.Clear()
        With ShowKPIChartsModeToolStripComboBox
            .Items.Add(TermActual)
            .Items.Add(TermTarget)
            .Items.Add(TermActual & " & " & TermTarget)
            .Items.Add(TermActual & " & Last Year")
        End With
        ShowKPIChartsModeToolStripComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Reads the video and coaching settings from "Vidsettings.nml" in the startup folder and
    ''' returns True only when every needed folder is known. Values are assigned as they are read,
    ''' so a False result can leave earlier settings already changed.
    ''' </summary>
    Private Function LoadSettings() As Boolean
        Dim xmlDoc As New Xml.XmlDocument
        Try
            xmlDoc.Load(Application.StartupPath & "\Vidsettings.nml")
            tNames.AppTitle = GetXMLNodeText("TITLE", xmlDoc)
            tNames.Path = GetXMLNodeText("PATH", xmlDoc)
            ' An empty PATH falls back to the "Templates" folder only if it has a "videos"
            ' subfolder; TemplateDir is set only on this fallback, and a missing folder makes the
            ' load fail.
            If tNames.Path = "" Then
                If System.IO.Directory.Exists(Application.StartupPath & "\Templates\videos") Then
                    tNames.Path = Application.StartupPath & "\Templates"
                    TemplateDir = tNames.Path
                Else
                    Return False
                End If
            End If
            tNames.Lastfile = GetXMLNodeText("LASTFILE", xmlDoc)
            tNames.Graphdir = GetXMLNodeText("GRAPHDIR", xmlDoc)
            CommentVideoPath = GetXMLNodeText("COMMENTVIDEO", xmlDoc)
            'The comment Video location will default to the coaches video examples
            If CommentVideoPath = "" Then
                CommentVideoPath = Application.StartupPath & "\Commentvideo"
                If System.IO.Directory.Exists(CommentVideoPath) Then
                    ' Writes the fallback path into the loaded document in memory; nothing in this
                    ' function saves that document.
                    SetXMLNodeText("COMMENTVIDEO", xmlDoc, CommentVideoPath)
                Else
                    Return False
                End If
            End If
            ' Coachpath gets either the configured path or the fallback folder accepted above.
            tNames.Coachpath = CommentVideoPath

            SilentVideoPath = GetXMLNodeText("SILENTVIDEO", xmlDoc)
            'The Silent Video location will default to the silent videos
            If SilentVideoPath = "" Then
                SilentVideoPath = Application.StartupPath & "\SilentVideo"
                If System.IO.Directory.Exists(SilentVideoPath) Then
                    SetXMLNodeText("SILENTVIDEO", xmlDoc, SilentVideoPath)
                Else
                    Return False
                End If
            End If

            ' Taken as stored, with no fallback when the value is empty.
            tNames.CoachMode = GetXMLNodeText("COACHMODE", xmlDoc)

            Return True

        Catch ex As Exception
            ' Any exception, such as a missing or malformed settings file, is reported only as
            ' False.
            Return False
        End Try
    End Function

#End Region

End Class
