Imports System.Runtime.CompilerServices
Imports System.Threading.Thread

Imports System.Drawing.Color
Imports System.Windows.Forms.Control
Imports System.Data.DataTable
Imports System.Drawing.Rectangle
Imports System.Drawing
Imports System.Data.OleDb

Imports CConst = KPIScorecard.Constants
Imports Dundas.Charting.WinControl
Imports Dundas.Charting.WinControl.Chart
Imports Dundas.Gauges.WinControl
Imports Dundas.Gauges.WinControl.GaugeContainer

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


#Region " Scroll Handlers "

    ''' <summary>
    ''' Moves the gauge and five charts so they stay over the same worksheet cells as the workbook
    ''' view scrolls, but only while gbProMode equals ProgramMode.DATA. It reads the active pane's
    ''' top visible row and left visible column, then takes one branch for each row from 0 to 67.
    ''' Each branch sets every control's Location from a fixed base coordinate minus a vertical
    ''' offset written out for that row, and every branch subtracts the same 129 pixels per scrolled
    ''' column from X. Each control stops moving vertically at its own row once its Y is already
    ''' negative, that is, once its top edge is above its parent's top. Nothing is kept between
    ''' calls, so the layout depends only on the current row and column: calling it twice for one
    ''' scroll position gives the same result.
    ''' </summary>
    Private Sub WorkbookView1_Scroll()

        ' Both values come from the active pane and are used only to compute the Locations below.
        ' Row 0 and column 0 give the unscrolled layout.
        Dim intRow, intColumn As Integer

        ' These are the control coordinates, in pixels, for the unscrolled layout. intLeft1 is the
        ' gauge's X, and less 2 it is Chart5's X. intGaugeTop is the gauge's Y and intTop2 is
        ' Chart5's Y. intTop3 to intTop5 are the Y values of Chart2, Chart3 and Chart4, and
        ' intChart6Left and intTop6 are Chart6's X and Y.
        Dim intLeft1, intGaugeTop, intChart6Left, intTop2, intTop3, intTop4, intTop5, intTop6 As Integer

        ' ScrollRow alone chooses the branch. It is read from the active pane, so the graphics
        ' follow whichever pane is active when the workbook window is split.
        intRow = WorkSheet.WindowInfo.ActivePane.ScrollRow
        ' ScrollColumn sets the horizontal shift. Every control moves 129 pixels left per scrolled
        ' column, and the same term appears in every branch. For example, with intColumn = 2 the
        ' gauge X becomes 664 - 258 = 406, and Chart2's X becomes 3 - 258 = -255, which is left of
        ' its parent's edge.
        intColumn = WorkSheet.WindowInfo.ActivePane.ScrollColumn

        ' With no scroll the gauge's corner is at (664, 70) and Chart5's corner is at (662, 103),
        ' two pixels left of the gauge and 33 below it.
        intLeft1 = 664
        intChart6Left = 383
        intGaugeTop = 70
        intTop2 = 103

        ' Chart2, Chart3 and Chart4 start at Y = 432, 678 and 921, so they sit 246 and 243 pixels
        ' apart along the left edge at X = 3.
        intTop3 = 432
        intTop4 = 678
        intTop5 = 921

        ' Chart6 starts lowest of all, at (383, 1138).
        intTop6 = 1138

        ' The statements above only fill locals. In any other mode the method therefore returns
        ' before any Location is written, and no control changes.
        If gbProMode <> ProgramMode.DATA Then
            ' Controls left in place here stay wherever the last data-mode call put them. They
            ' line up with the sheet again only when this method runs again in data mode.
            Exit Sub
        End If

        ' Row 0 gives each control its base Y, so only the column shift applies. With intColumn =
        ' 0 the gauge sits at (664, 70) and Chart6 at (383, 1138).
        If intRow = 0 Then
            ' The gauge's X formula, intLeft1 - 129 * intColumn, is the same in every branch, so
            ' horizontal placement never depends on which row branch runs.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop)
            ' Chart5's X is always intLeft1 - 2 minus the same column shift, so it stays two
            ' pixels left of the gauge at every column.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2)

            ' Chart2, Chart3 and Chart4 share X = 3 - 129 * intColumn in all branches, so the
            ' three move sideways together.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5)

            ' Chart6's X is intChart6Left - 129 * intColumn, that is, 383 minus 129 per scrolled
            ' column.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6)
        ElseIf intRow = 1 Then
            ' Row 1 raises every control by 45 pixels. For example, the gauge Y becomes 70 - 45 =
            ' 25 and Chart2's Y becomes 432 - 45 = 387. All six controls share one vertical offset
            ' per row until each reaches the row where it stops moving.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 45)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 45)

            ' The same offset is taken from each chart's own base Y, so the gaps between stacked
            ' charts are unchanged by vertical scrolling.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 45)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 45)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 45)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 45)
        ElseIf intRow = 2 Then
            ' Row 2 uses an offset of 69, only 24 more than row 1. The difference between adjacent
            ' branches is how far the controls move for that one row, and these steps are not all
            ' equal.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 69)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 69)

            ' At row 2, Chart2's Y is 432 - 69 = 363 and Chart4's Y is 921 - 69 = 852.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 69)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 69)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 69)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 69)
        ElseIf intRow = 3 Then
            ' Row 3 uses an offset of 85, a step of 16. The gauge Y is 70 - 85 = -15, so the
            ' gauge's top edge now lies above its parent's top.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 85)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 85)

            ' From row 3 to row 22 each further row adds 16 pixels to the shared offset of the
            ' charts.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 85)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 85)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 85)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 85)
        ElseIf intRow = 4 Then
            ' Row 4 uses an offset of 101, so the gauge Y is 70 - 101 = -31 and Chart5's Y is 103
            ' - 101 = 2.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 101)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 101)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 101)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 101)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 101)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 101)
        ElseIf intRow = 5 Then
            ' Row 5 uses an offset of 117, so the gauge Y is 70 - 117 = -47. This is the gauge's
            ' last vertical move: every later branch also subtracts exactly 117 from intGaugeTop,
            ' so from here on only its column shift changes.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117)

            ' Chart2's Y at row 5 is 432 - 117 = 315.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117)
        ElseIf intRow = 6 Then
            ' From this row on the gauge stays at Y = -47, while the charts subtract 117 plus an
            ' extra amount.
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' From row 6 to row 22 the extra grows by 16 per row, which equals 117 + 16 * (intRow
            ' - 5). At row 6 that is 117 + 16 = 133, so Chart5's Y is 103 - 133 = -30.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 16)

            ' Chart2's Y at row 6 is 432 - 133 = 299, and Chart4's Y is 921 - 133 = 788.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 16)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 16)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 16)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 16)
        ElseIf intRow = 7 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' At row 7 the offset is 117 + 32 = 149, so Chart5 is at Y = -46 and Chart2 is at Y =
            ' 283.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 32)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 32)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 32)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 32)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 32)
        ElseIf intRow = 8 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 48)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 48)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 48)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 48)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 48)
        ElseIf intRow = 9 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' At row 9 the offset is 117 + 64 = 181, so Chart3's Y is 678 - 181 = 497.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 64)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 64)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 64)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 64)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 64)
        ElseIf intRow = 10 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 80)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 80)
            ' At row 10 the offset is 197, so Chart4's Y is 921 - 197 = 724. The X term is
            ' unchanged from every other branch.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 80)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 80)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 80)
        ElseIf intRow = 11 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 96)

            ' At row 11 the offset is 213, giving Chart2 a Y of 219 and Chart6 a Y of 1138 - 213 =
            ' 925.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 96)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 96)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 96)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 96)
        ElseIf intRow = 12 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 112)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 112)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 112)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 112)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 112)
        ElseIf intRow = 13 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 128)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 128)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 128)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 128)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 128)
        ElseIf intRow = 14 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 144)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 144)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 144)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 144)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 144)
        ElseIf intRow = 15 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 160)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 160)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 160)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 160)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 160)
        ElseIf intRow = 16 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 176)

            ' At row 16 the offset is 117 + 176 = 293, so Chart2's Y is 432 - 293 = 139.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 176)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 176)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 176)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 176)
        ElseIf intRow = 17 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 192)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 192)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 192)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 192)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 192)
        ElseIf intRow = 18 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 208)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 208)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 208)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 208)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 208)
        ElseIf intRow = 19 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 224)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 224)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 224)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 224)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 224)
        ElseIf intRow = 20 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 240)

            ' At row 20 the offset is 357, so Chart2's Y is 75 and Chart3's Y is 321.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 240)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 240)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 240)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 240)
        ElseIf intRow = 21 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 256)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 256)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 256)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 256)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 256)
        ElseIf intRow = 22 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' Row 22 is the last row that keeps the 16-pixel step. Its offset is 117 + 272 = 389,
            ' so Chart5's Y is 103 - 389 = -286.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 272)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 272)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 272)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 272)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 272)
        ElseIf intRow = 23 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 288)

            ' At row 23 the charts subtract 117 + 288 = 405, so Chart2's Y is 432 - 405 = 27.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 288)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 288)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 288)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 288)
        ElseIf intRow = 24 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' At row 24 the extra is 313, a step of 25 from row 23. Chart5's Y becomes 103 - 430 =
            ' -327, and every later branch keeps that value for Chart5.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            ' Chart2's Y at row 24 is 432 - 430 = 2, just below its parent's top.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 313)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 313)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 313)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 313)
        ElseIf intRow = 25 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            ' From row 25 on, Chart5 stays at its row-24 Y, while the other charts keep moving
            ' with their own extras.
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            ' At row 25 the extra jumps by 72 to 385, giving a total of 502, so Chart2's Y is 432
            ' - 502 = -70.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 385)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 385)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 385)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 385)
        ElseIf intRow = 26 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            ' At row 26 the step is 87 (extra 472, total 589), which puts Chart3 at Y = 678 - 589
            ' = 89.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 472)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 472)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 472)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 472)
        ElseIf intRow = 27 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            ' At row 27 the step is 25 (extra 497, total 614), so Chart3's Y is 64 and Chart4's Y
            ' is 307.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 497)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 497)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 497)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 497)
        ElseIf intRow = 28 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            ' Chart2 takes an extra of 538 here (total 655), which gives Y = 432 - 655 = -223.
            ' Every later branch keeps that Y for Chart2, so it stops moving vertically from row
            ' 28 on.
            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            ' From row 28 Chart3, Chart4 and Chart6 use an extra of 534, a separate offset from
            ' Chart2's. Chart3's Y is 678 - 651 = 27.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 534)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 534)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 534)
        ElseIf intRow = 29 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            ' At row 29 the extra is 559, a step of 25, so Chart3 is at Y = 678 - 676 = 2.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 559)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 559)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 559)
        ElseIf intRow = 30 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            ' From row 30 to row 35 the shared extra of Chart3, Chart4 and Chart6 grows by 31 per
            ' row: 590, 621, 652, 683, 714 and 745. At row 30 Chart3's Y is -29 and Chart4's Y is
            ' 921 - 707 = 214.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 590)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 590)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 590)
        ElseIf intRow = 31 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 621)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 621)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 621)
        ElseIf intRow = 32 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 652)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 652)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 652)
        ElseIf intRow = 33 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 683)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 683)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 683)
        ElseIf intRow = 34 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 714)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 714)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 714)
        ElseIf intRow = 35 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 745)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 745)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 745)
        ElseIf intRow = 36 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            ' At row 36 the step drops back to 16, giving an extra of 761.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 761)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 761)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 761)
        ElseIf intRow = 37 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            ' At row 37 Chart3 takes an extra of 781 (total 898), giving Y = -220. Later branches
            ' keep that value, so Chart3 stops moving vertically here.
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            ' Chart4 and Chart6 use an extra of 777 at row 37, so Chart4's Y is 921 - 894 = 27.
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 777)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 777)
        ElseIf intRow = 38 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            ' At row 38 the extra for Chart4 and Chart6 is 802 (step 25), so Chart4's Y is 921 -
            ' 919 = 2.
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 802)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 802)
        ElseIf intRow = 39 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            ' From row 39 to row 44 the extra for Chart4 and Chart6 grows by 31 per row: 833, 864,
            ' 895, 926, 957 and 988. At row 39 Chart4's Y is -29.
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 833)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 833)
        ElseIf intRow = 40 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 864)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 864)
        ElseIf intRow = 41 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 895)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 895)
        ElseIf intRow = 42 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            ' At row 42 the total offset is 117 + 926 = 1043, so Chart6's Y is 1138 - 1043 = 95.
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 926)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 926)
        ElseIf intRow = 43 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 957)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 957)
        ElseIf intRow = 44 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 988)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 988)
        ElseIf intRow = 45 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            ' Chart4 takes an extra of 1020 here (total 1137), giving Y = 921 - 1137 = -216. Every
            ' later branch keeps that Y, so Chart4 stops moving vertically from row 45 on.
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' At row 45 Chart6 uses its own extra of 1019, so its Y is 1138 - 1136 = 2.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1019)
        ElseIf intRow = 46 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' From row 46 on, only Chart6 still moves vertically, and its extra grows by 16 per
            ' row: 1036 + 16 * (intRow - 46). At row 46 its Y is 1138 - 1153 = -15.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1036)
        ElseIf intRow = 47 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1052)
        ElseIf intRow = 48 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1068)
        ElseIf intRow = 49 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' At row 49 Chart6's extra is 1036 + 48 = 1084, so its Y is 1138 - 1201 = -63.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1084)
        ElseIf intRow = 50 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1100)
        ElseIf intRow = 51 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1116)
        ElseIf intRow = 52 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1132)
        ElseIf intRow = 53 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1148)
        ElseIf intRow = 54 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' At row 54 Chart6's extra is 1164 and its Y is 1138 - 1281 = -143. The gauge and the
            ' other four charts still sit at their frozen Y values.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1164)
        ElseIf intRow = 55 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1180)
        ElseIf intRow = 56 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1196)
        ElseIf intRow = 57 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1212)
        ElseIf intRow = 58 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1228)
        ElseIf intRow = 59 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1244)
        ElseIf intRow = 60 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' At row 60 Chart6's extra is 1260, giving Y = -239.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1260)
        ElseIf intRow = 61 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1276)
        ElseIf intRow = 62 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1292)
        ElseIf intRow = 63 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1308)
        ElseIf intRow = 64 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1324)
        ElseIf intRow = 65 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1340)
        ElseIf intRow = 66 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1356)
        ElseIf intRow = 67 Then
            GaugeContainer1.Location = New System.Drawing.Point(intLeft1 - 129 * intColumn, intGaugeTop - 117)
            Chart5.Location = New System.Drawing.Point(intLeft1 - 2 - 129 * intColumn, intTop2 - 117 - 313)

            Chart2.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop3 - 117 - 538)
            Chart3.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop4 - 117 - 781)
            Chart4.Location = New System.Drawing.Point(3 - 129 * intColumn, intTop5 - 117 - 1020)

            ' Row 67 is the last branch. Chart6's extra is 1036 + 16 * 21 = 1372, so its Y is 1138
            ' - 1489 = -351. For a scroll row above 67 no branch runs, so every control keeps the
            ' Location set by the last call that did match, even if only the column changed.
            Chart6.Location = New System.Drawing.Point(intChart6Left - 129 * intColumn, intTop6 - 117 - 1372)
        End If

    End Sub

#End Region

End Class
