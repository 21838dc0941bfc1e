#Region "Imports"
Imports System.IO
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Math
Imports System.Data.OleDb
Imports PiracyDotNET
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Forms

Imports DORNERIO.ModChart
Imports DORNERIO.GaugeChart
Imports DORNERIO.Utility
Imports DORNERIO.Tern_DLL
Imports KPIScorecard.Module1

#End Region

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Runs the main window's navigation bar, mode switching, notes and training videos. The
    ''' navigation bar is a set of tab group leaves, each holding one OutlookBar. SetButtonClicked
    ''' marks one button as pushed and records PrevButton and NextButton, wrapping across the bars,
    ''' and the Sync, Up and Down toolbar handlers send those buttons back through OnButtonClick
    ''' with DoAutomaticScroll set. ConfigMainForm stores the new mode in gbProMode and sets every
    ''' menu item, toolbar button and layout panel for that mode. Notes are read into Tern1 from a
    ''' per-file rtf, or from a template with merge fields filled, and saving them rebuilds the
    ''' "Your Notes" bar so the saved file appears as a button.
    ''' </summary>
    Private Sub OnMouse_Wheel(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The handler is wired to every OutlookBar through its constructor, so the arguments are
        ' cast to MouseEventArgs only to read the wheel Delta.
        Dim Evt As MouseEventArgs
        ' When the current bar's vertical scrollbar is hidden, the wheel does nothing.
        If CurOpenOutlookBar.VScrollBar1.Visible Then
            Evt = CType(e, MouseEventArgs)
            ' Only the sign of Delta is used, so each wheel event moves the bar one step whatever
            ' its size. A notch down (for example -120) scrolls by -1, and any other value,
            ' including 0, scrolls by +1.
            If Evt.Delta < 0 Then
                CurOpenOutlookBar.MouseWheelScroll(WheelDirection.Down)
            Else
                CurOpenOutlookBar.MouseWheelScroll(WheelDirection.Up)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches Button by Tag against every button on every bar. It pushes and highlights the match,
    ''' pops every other button, and stores the neighbours of the match in PrevButton and
    ''' NextButton. It then opens the bar that holds the match and scrolls to it if a toolbar
    ''' handler asked for that.
    ''' </summary>
    Private Sub SetButtonClicked(ByVal Button As ButtonWithStyle)
        Dim iLoop As Integer
        Dim ArrButton() As ButtonWithStyle
        Dim ArrLabel() As Label
        Dim CurTabGpLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf = Nothing
        Dim CurTabGp As Crownwood.DotNetMagic.Controls.TabGroupLeaf = Nothing
        ' The index of the matched button within its own bar, passed to ScrollToCurrentButton
        ' below.
        Dim CurBtnIndex As Integer

        Dim PrevTabGpLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf
        Dim NextTabGpLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf
        Dim PrevArrButton() As ButtonWithStyle
        Dim NextArrButton() As ButtonWithStyle
        Dim TmpOutlookBar As OutlookBar

        Dim TabGpLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf

        ' loop round the page tabs ensuring that all buttons other than the one 
        ' pushed are pushed out
        TabGpLeaf = Me.TabbedGroups1.FirstLeaf
        ' Each leaf is expected to hold its OutlookBar as tab page 0, which is how
        ' RefreshYourNotesBar builds a leaf. The cast fails for any other control.
        Do While Not TabGpLeaf Is Nothing
            ' loop around all the buttons that are currently in the tab page ensuring 
            ' they are all popped out
            TmpOutlookBar = CType(TabGpLeaf.TabPages(0).Control, OutlookBar)
            ' The button and label arrays run in parallel, so the same index selects a button and
            ' the label coloured with it.
            ArrButton = TmpOutlookBar.ArrButtonWithStyle
            ArrLabel = TmpOutlookBar.ArrButtonLabel
            ' loop through each of these buttons
            For iLoop = 0 To ArrButton.Length - 1
                ' Buttons are matched by Tag, not by reference. If two buttons share a Tag, both
                ' are pushed and the last one found sets the current, previous and next values.
                If Button.Tag = ArrButton(iLoop).Tag Then

                    ' set the previous button
                    If iLoop - 1 >= 0 Then
                        ' The previous button is in the same bar when the match is not the bar's
                        ' first button.
                        PrevButton = ArrButton(iLoop - 1)
                    Else
                        ' The match is the first button of its bar, so the search steps back leaf
                        ' by leaf, wrapping from the first leaf to LastLeaf and skipping bars with
                        ' no buttons. For example, with leaves A (3 buttons), B (0) and C (2),
                        ' clicking A's first button goes PreviousLeaf(A) = Nothing, then to C, and
                        ' takes C's second button. The loop always ends, because the matched bar
                        ' has at least one button.
                        PrevTabGpLeaf = Me.TabbedGroups1.PreviousLeaf(TabGpLeaf)
                        Do
                            If PrevTabGpLeaf Is Nothing Then
                                PrevTabGpLeaf = Me.TabbedGroups1.LastLeaf
                            End If
                            PrevArrButton = (CType(PrevTabGpLeaf.TabPages(0).Control, OutlookBar)).ArrButtonWithStyle
                            If PrevArrButton.Length > 0 Then
                                PrevButton = PrevArrButton(PrevArrButton.Length - 1)
                                Exit Do
                            End If
                            PrevTabGpLeaf = Me.TabbedGroups1.PreviousLeaf(PrevTabGpLeaf)
                        Loop

                    End If
                    ' set the current tab group and button index
                    CurTabGp = TabGpLeaf
                    ' CurTabGp and CurBtnIndex are set only when a match is found, and the code
                    ' after the leaf loop reads both.
                    CurBtnIndex = iLoop
                    ' push the button
                    ArrButton(iLoop).Pushed = True
                    ' A pushed button's label turns light yellow, and popped ones are reset to
                    ' white below. This keeps exactly the matched labels highlighted.
                    ArrLabel(iLoop).BackColor = System.Drawing.Color.LightGoldenrodYellow

                    If iLoop + 1 < ArrButton.Length Then
                        ' The next button is in the same bar unless the match is the bar's last
                        ' button.
                        NextButton = ArrButton(iLoop + 1)
                    Else
                        ' This mirrors the previous-button search. From the bar's last button it
                        ' moves to the following leaves, wraps to FirstLeaf, skips empty bars and
                        ' takes the first button found. For example, clicking C's last button
                        ' gives NextLeaf(C) = Nothing, then A, then A's first button.
                        NextTabGpLeaf = Me.TabbedGroups1.NextLeaf(TabGpLeaf)
                        Do
                            If NextTabGpLeaf Is Nothing Then
                                NextTabGpLeaf = Me.TabbedGroups1.FirstLeaf
                            End If
                            NextArrButton = (CType(NextTabGpLeaf.TabPages(0).Control, OutlookBar)).ArrButtonWithStyle
                            If NextArrButton.Length > 0 Then
                                NextButton = NextArrButton(0)
                                Exit Do
                            End If
                            NextTabGpLeaf = Me.TabbedGroups1.NextLeaf(NextTabGpLeaf)
                        Loop
                    End If
                Else
                    ' pop the button
                    ArrButton(iLoop).Pushed = False
                    ArrLabel(iLoop).BackColor = System.Drawing.Color.White
                End If
            Next
            ' NextLeaf returns Nothing after the last leaf, which ends the walk.
            TabGpLeaf = Me.TabbedGroups1.NextLeaf(TabGpLeaf)
        Loop

        ' Select the page with the pushed in button
        Dim Cur_Bar As OutlookBar = CType(CurTabGp.TabPages(0).Control, OutlookBar)
        ' This reuses the title-click handler, so the bar holding the pushed button opens just as
        ' if the user had clicked its title.
        OnTitleClick(Cur_Bar.TitleBar, System.EventArgs.Empty)

        ' is automatic scroll enabled
        If Me.DoAutomaticScroll Then
            ' The flag is cleared before scrolling, so each request scrolls only once. The Sync,
            ' Up and Down handlers set it, so a plain button click does not scroll the bar.
            Me.DoAutomaticScroll = False
            ' scroll to the pushed in button
            Cur_Bar.ScrollToCurrentButton(CurBtnIndex)
        End If

    End Sub


    ''' <summary>
    ''' Runs for each tab control that TabbedGroups1 creates. Dropping the pixel border and pulling
    ''' every edge in by -1 lets the OutlookBar fill the control to its edges.
    ''' </summary>
    Private Sub TabbedGroups1_TabControlCreated(ByVal tg As TabbedGroups, ByVal tc As TabControl) Handles TabbedGroups1.TabControlCreated
        tc.IDEPixelBorder = False

        tc.ControlLeftOffset = -1
        tc.ControlRightOffset = -1
        tc.ControlTopOffset = -1
        tc.ControlBottomOffset = -1

    End Sub

    Private Sub SyncToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncToolStripButton.Click
        ' Sends the current button through OnButtonClick again, exactly like a user click, so the
        ' bar that holds it is selected and scrolled into view.
        If Not CurButton Is Nothing Then
            Me.DoAutomaticScroll = True ' set scroll flag to true
            OnButtonClick(CurButton, e)
        End If
    End Sub

    Private Sub UpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpToolStripButton.Click
        ' PrevButton comes from the last SetButtonClicked call and may sit in another bar, because
        ' that search wraps across leaves.
        If Not PrevButton Is Nothing Then
            Me.DoAutomaticScroll = True ' set scroll flag to true
            OnButtonClick(PrevButton, e)
        End If
    End Sub

    Private Sub DownToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownToolStripButton.Click
        ' NextButton also wraps, so pressing Down on the last button of the last non-empty bar
        ' goes to the first button of the first non-empty bar.
        If Not NextButton Is Nothing Then
            Me.DoAutomaticScroll = True ' set scroll flag to true
            OnButtonClick(NextButton, e)
        End If
    End Sub


    ''' <summary>
    ''' Each case sets the full state for its mode, so the result does not depend on the previous
    ''' mode, except where a case leaves a control untouched. A pMode that matches no case only runs
    ''' the shared steps before the Select.
    ''' </summary>
    Private Sub ConfigMainForm(ByVal pMode As Module1.ProgramMode)

        ' gbProMode is stored first because the chart-removal checks below compare it against the
        ' new mode.
        gbProMode = pMode
        Dim iLoop As Integer
        'close the movie if its open
        If (Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed) Then
            ' Any open video window closes on every mode change, including when the same mode is
            ' chosen again.
            VideoForm.Close()
        End If
        'report charts
        If gbProMode <> Module1.ProgramMode.REPORT Then
            'remove all charts from the worksheet
            If Not ArrRepChart Is Nothing Then
                For iLoop = 0 To ArrRepChart.Count - 1
                    Me.WorkbookView2.Controls.Remove(ArrRepChart.Item(iLoop))
                Next
            End If
        End If
        'KPI charts
        If gbProMode <> Module1.ProgramMode.SHOW_ALL_KPI_CHARTS Then
            'remove all charts from the worksheet
            If Not ArrKPIChart Is Nothing Then
                Dim iCurIndx As Integer
                For iCurIndx = 0 To ArrKPIChart.Count - 1
                    Me.WorkbookView4.Controls.Remove(ArrKPIChart.Item(iCurIndx))
                Next
            End If
        End If

        ' The four mode items and buttons are enabled on every switch, and no case below disables
        ' them, so the user can always change mode.
        Me.DataToolStripMenuItem.Enabled = True
        Me.SetupToolStripMenuItem.Enabled = True
        Me.ReportToolStripMenuItem.Enabled = True
        Me.BulkToolStripMenuItem.Enabled = True

        Me.DataToolStripButton.Enabled = True
        Me.SetupToolStripButton.Enabled = True
        Me.ReportToolStripButton.Enabled = True
        Me.BulkToolStripButton.Enabled = True

        Select Case pMode

            ' Only DATA enables TrafficFlagsToolStripButton; every other case disables it.
            Case ProgramMode.DATA ' Data mode selected

                Me.DataToolStripMenuItem.Checked = True
                Me.SetupToolStripMenuItem.Checked = False
                Me.ReportToolStripMenuItem.Checked = False
                Me.BulkToolStripMenuItem.Checked = False
                Me.ResourcesToolStripMenuItem.Checked = False

                'KPI charts
                Me.ShowKPIChartsToolStripMenuItem.Visible = True
                ' Every case except SHOW_ALL_KPI_CHARTS resets this caption.
                Me.ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

                Me.DataToolStripButton.CheckState = CheckState.Checked
                Me.SetupToolStripButton.CheckState = CheckState.Unchecked
                Me.ReportToolStripButton.CheckState = CheckState.Unchecked
                Me.BulkToolStripButton.CheckState = CheckState.Unchecked
                Me.ResourcesToolStripButton.CheckState = CheckState.Unchecked

                Me.NewToolStripMenuItem.Enabled = True
                Me.OpenToolStripMenuItem.Enabled = True
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.SaveAsExcelToolStripMenuItem.Enabled = True

                Me.NewToolStripButton.Enabled = True
                Me.OpenToolStripButton.Enabled = True
                Me.SaveToolStripButton.Enabled = True

                Me.BulkDataToolStripMenuItem.Enabled = True
                Me.RestoreScoreCardToolStripMenuItem.Enabled = True

                Me.PageSetupToolStripMenuItem.Enabled = True
                Me.PrintToolStripMenuItem.Enabled = True
                Me.PrintPreviewToolStripMenuItem.Enabled = True

                Me.PrintToolStripButton.Enabled = True
                Me.PrintPreviewToolStripButton.Enabled = True

                Me.TrafficFlagsToolStripButton.Enabled = True

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"

                Me.DollarToolStripButton.Enabled = True
                Me.PercentToolStripButton.Enabled = True
                Me.CommaToolStripButton.Enabled = True

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = True
                Me.CutToolStripMenuItem.Enabled = True
                Me.CopyToolStripMenuItem.Enabled = True
                Me.PasteToolStripMenuItem.Enabled = True
                Me.PasteSpecialToolStripMenuItem.Enabled = True

                ' Page-break items are enabled only in REPORT.
                Me.InsertPageBreakToolStripMenuItem.Enabled = False
                Me.RemovePageBreakToolStripMenuItem.Enabled = False


                Me.FontToolStripMenuItem.Enabled = True
                Me.AlignmentToolStripMenuItem.Enabled = True
                Me.CellToolStripMenuItem.Enabled = True
                Me.ProtectionToolStripMenuItem.Enabled = True

                Me.OptionsToolStripMenuItem.Enabled = True

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = True
                Me.ShowKPIChartsToolStripComboBox.Visible = True
                Me.ShowKPIChartsModeToolStripComboBox.Visible = True
                ' BulkDataToolStripComboBox is shown only in BULK.
                Me.BulkDataToolStripComboBox.Visible = False

                'make the resources panel invisible
                Me.ResPanel.Visible = False
                'close all resource windows
                Me.dockingManager.HideAllContents()
                'hide the form not been completed label
                Me.ReportGroupBox.Visible = False

                'hide/show the toolstrip container
                Me.MainTableLayoutPanel.Visible = True
                ' Exactly one of the three layout panels is shown per mode, and the others are
                ' hidden so they take no space.
                Me.ReportTableLayoutPanel.Visible = False
                Me.ImportTableLayoutPanel.Visible = False

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = False

                'change dock style 
                Me.MainTableLayoutPanel.Dock = DockStyle.Fill

            ' SETUP matches DATA except that the traffic-flags button is disabled.
            Case ProgramMode.SETUP ' Setup mode selected
                Me.DataToolStripMenuItem.Checked = False
                Me.SetupToolStripMenuItem.Checked = True
                Me.ReportToolStripMenuItem.Checked = False
                Me.BulkToolStripMenuItem.Checked = False
                Me.ResourcesToolStripMenuItem.Checked = False

                Me.ShowKPIChartsToolStripMenuItem.Visible = True
                Me.ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

                Me.DataToolStripButton.CheckState = CheckState.Unchecked
                Me.SetupToolStripButton.CheckState = CheckState.Checked
                Me.ReportToolStripButton.CheckState = CheckState.Unchecked
                Me.BulkToolStripButton.CheckState = CheckState.Unchecked
                Me.ResourcesToolStripButton.CheckState = CheckState.Unchecked

                Me.NewToolStripMenuItem.Enabled = True
                Me.OpenToolStripMenuItem.Enabled = True
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.SaveAsExcelToolStripMenuItem.Enabled = True

                Me.NewToolStripButton.Enabled = True
                Me.OpenToolStripButton.Enabled = True
                Me.SaveToolStripButton.Enabled = True

                Me.BulkDataToolStripMenuItem.Enabled = True
                Me.RestoreScoreCardToolStripMenuItem.Enabled = True

                Me.PageSetupToolStripMenuItem.Enabled = True
                Me.PrintToolStripMenuItem.Enabled = True
                Me.PrintPreviewToolStripMenuItem.Enabled = True

                Me.PrintToolStripButton.Enabled = True
                Me.PrintPreviewToolStripButton.Enabled = True

                Me.TrafficFlagsToolStripButton.Enabled = False

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"

                Me.DollarToolStripButton.Enabled = True
                Me.PercentToolStripButton.Enabled = True
                Me.CommaToolStripButton.Enabled = True

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = True
                Me.CutToolStripMenuItem.Enabled = True
                Me.CopyToolStripMenuItem.Enabled = True
                Me.PasteToolStripMenuItem.Enabled = True
                Me.PasteSpecialToolStripMenuItem.Enabled = True

                Me.InsertPageBreakToolStripMenuItem.Enabled = False
                Me.RemovePageBreakToolStripMenuItem.Enabled = False

                Me.FontToolStripMenuItem.Enabled = True
                Me.AlignmentToolStripMenuItem.Enabled = True
                Me.CellToolStripMenuItem.Enabled = True
                Me.ProtectionToolStripMenuItem.Enabled = True

                Me.OptionsToolStripMenuItem.Enabled = True

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = True
                Me.ShowKPIChartsToolStripComboBox.Visible = True
                Me.ShowKPIChartsModeToolStripComboBox.Visible = True
                Me.BulkDataToolStripComboBox.Visible = False

                'make the resources panel invisible
                Me.ResPanel.Visible = False
                'close all resource windows
                Me.dockingManager.HideAllContents()
                'hide the form not 
                Me.ReportGroupBox.Visible = False

                'hide/show the toolstrip container
                Me.MainTableLayoutPanel.Visible = True
                Me.ReportTableLayoutPanel.Visible = False
                Me.ImportTableLayoutPanel.Visible = False

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = False

                'change dock style 
                Me.MainTableLayoutPanel.Dock = DockStyle.Fill

            ' REPORT disables cut, copy and paste, enables page breaks, hides the KPI chart
            ' controls and shows the report layout instead of the main one.
            Case ProgramMode.REPORT ' report mode selected
                Me.DataToolStripMenuItem.Checked = False
                Me.SetupToolStripMenuItem.Checked = False
                Me.ReportToolStripMenuItem.Checked = True
                Me.BulkToolStripMenuItem.Checked = False
                Me.ResourcesToolStripMenuItem.Checked = False

                Me.ShowKPIChartsToolStripMenuItem.Visible = False
                Me.ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

                Me.DataToolStripButton.CheckState = CheckState.Unchecked
                Me.SetupToolStripButton.CheckState = CheckState.Unchecked
                Me.ReportToolStripButton.CheckState = CheckState.Checked
                Me.BulkToolStripButton.CheckState = CheckState.Unchecked
                Me.ResourcesToolStripButton.CheckState = CheckState.Unchecked

                Me.NewToolStripMenuItem.Enabled = True
                Me.OpenToolStripMenuItem.Enabled = True
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.SaveAsExcelToolStripMenuItem.Enabled = True

                Me.NewToolStripButton.Enabled = True
                Me.OpenToolStripButton.Enabled = True
                Me.SaveToolStripButton.Enabled = True

                Me.BulkDataToolStripMenuItem.Enabled = True
                Me.RestoreScoreCardToolStripMenuItem.Enabled = True

                Me.PageSetupToolStripMenuItem.Enabled = True
                Me.PrintToolStripMenuItem.Enabled = True
                Me.PrintPreviewToolStripMenuItem.Enabled = True

                Me.PrintToolStripButton.Enabled = True
                Me.PrintPreviewToolStripButton.Enabled = True

                Me.TrafficFlagsToolStripButton.Enabled = False

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"

                Me.DollarToolStripButton.Enabled = True
                Me.PercentToolStripButton.Enabled = True
                Me.CommaToolStripButton.Enabled = True

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = True
                Me.CutToolStripMenuItem.Enabled = False
                Me.CopyToolStripMenuItem.Enabled = False
                Me.PasteToolStripMenuItem.Enabled = False
                Me.PasteSpecialToolStripMenuItem.Enabled = False

                Me.InsertPageBreakToolStripMenuItem.Enabled = True
                Me.RemovePageBreakToolStripMenuItem.Enabled = True


                Me.FontToolStripMenuItem.Enabled = True
                Me.AlignmentToolStripMenuItem.Enabled = True
                Me.CellToolStripMenuItem.Enabled = True
                Me.ProtectionToolStripMenuItem.Enabled = True

                Me.OptionsToolStripMenuItem.Enabled = True

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = False
                Me.ShowKPIChartsToolStripComboBox.Visible = False
                Me.ShowKPIChartsModeToolStripComboBox.Visible = False
                Me.BulkDataToolStripComboBox.Visible = False

                'make the resources panel invisible
                Me.ResPanel.Visible = False
                'close all resource windows
                Me.dockingManager.HideAllContents()
                'hide the form not 
                Me.ReportGroupBox.Visible = True
                ' No other case sets ExportGroupBox, so it stays hidden after leaving REPORT until
                ' other code shows it.
                Me.ExportGroupBox.Visible = False

                Me.MainTableLayoutPanel.Visible = False
                Me.ReportTableLayoutPanel.Visible = True

                If Not WorkSheet2 Is Nothing Then
                    ' The lock guards the read of WorkSheet2. Finally releases it whether the
                    ' check exits early or throws.
                    Me.WorkbookView2.GetLock()
                    Try
                        If WorkSheet2.Cells("A1").Rows.Hidden Then
                            Exit Try
                        End If
                    Finally
                        Me.WorkbookView2.ReleaseLock()
                    End Try
                End If

                'hide/show the toolstrip container
                Me.ImportTableLayoutPanel.Visible = False

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = False

                'change dock style 
                Me.ReportTableLayoutPanel.Dock = DockStyle.Fill

            ' BULK matches DATA, except that the traffic-flags button is disabled, the KPI chart
            ' controls are hidden and the bulk-data combo box is shown.
            Case ProgramMode.BULK  ' bulk mode selected

                Me.DataToolStripMenuItem.Checked = False
                Me.SetupToolStripMenuItem.Checked = False
                Me.ReportToolStripMenuItem.Checked = False
                Me.BulkToolStripMenuItem.Checked = True
                Me.ResourcesToolStripMenuItem.Checked = False

                Me.ShowKPIChartsToolStripMenuItem.Visible = False
                Me.ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

                Me.DataToolStripButton.CheckState = CheckState.Unchecked
                Me.SetupToolStripButton.CheckState = CheckState.Unchecked
                Me.ReportToolStripButton.CheckState = CheckState.Unchecked
                Me.BulkToolStripButton.CheckState = CheckState.Checked
                Me.ResourcesToolStripButton.CheckState = CheckState.Unchecked

                Me.NewToolStripMenuItem.Enabled = True
                Me.OpenToolStripMenuItem.Enabled = True
                Me.SaveToolStripMenuItem.Enabled = True
                Me.SaveAsToolStripMenuItem.Enabled = True
                Me.SaveAsExcelToolStripMenuItem.Enabled = True

                Me.NewToolStripButton.Enabled = True
                Me.OpenToolStripButton.Enabled = True
                Me.SaveToolStripButton.Enabled = True

                Me.BulkDataToolStripMenuItem.Enabled = True
                Me.RestoreScoreCardToolStripMenuItem.Enabled = True

                Me.PageSetupToolStripMenuItem.Enabled = True
                Me.PrintToolStripMenuItem.Enabled = True
                Me.PrintPreviewToolStripMenuItem.Enabled = True

                Me.PrintToolStripButton.Enabled = True
                Me.PrintPreviewToolStripButton.Enabled = True

                Me.TrafficFlagsToolStripButton.Enabled = False

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"

                Me.DollarToolStripButton.Enabled = True
                Me.PercentToolStripButton.Enabled = True
                Me.CommaToolStripButton.Enabled = True

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = True
                Me.CutToolStripMenuItem.Enabled = True
                Me.CopyToolStripMenuItem.Enabled = True
                Me.PasteToolStripMenuItem.Enabled = True
                Me.PasteSpecialToolStripMenuItem.Enabled = True

                Me.InsertPageBreakToolStripMenuItem.Enabled = False
                Me.RemovePageBreakToolStripMenuItem.Enabled = False

                Me.FontToolStripMenuItem.Enabled = True
                Me.AlignmentToolStripMenuItem.Enabled = True
                Me.CellToolStripMenuItem.Enabled = True
                Me.ProtectionToolStripMenuItem.Enabled = True

                Me.OptionsToolStripMenuItem.Enabled = True

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = False
                Me.ShowKPIChartsToolStripComboBox.Visible = False
                Me.ShowKPIChartsModeToolStripComboBox.Visible = False
                Me.BulkDataToolStripComboBox.Visible = True

                Me.ResPanel.Visible = False
                'close all resource windows
                Me.dockingManager.HideAllContents()
                'hide the form not 
                Me.ReportGroupBox.Visible = False

                'hide/show the toolstrip container
                Me.MainTableLayoutPanel.Visible = True
                Me.ReportTableLayoutPanel.Visible = False
                Me.ImportTableLayoutPanel.Visible = False

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = False

                'change dock style 
                Me.MainTableLayoutPanel.Dock = DockStyle.Fill

            ' RESOURCES disables the file, print, format, edit and options commands and hides all
            ' three layout panels. The resource panel then takes over the window.
            Case ProgramMode.RESOURCES ' resources mode selected
                Me.DataToolStripMenuItem.Checked = False
                Me.SetupToolStripMenuItem.Checked = False
                Me.ReportToolStripMenuItem.Checked = False
                Me.BulkToolStripMenuItem.Checked = False
                Me.ResourcesToolStripMenuItem.Checked = True

                Me.ShowKPIChartsToolStripMenuItem.Visible = False
                Me.ShowKPIChartsToolStripMenuItem.Text = "Show KPI Charts"

                Me.DataToolStripButton.CheckState = CheckState.Unchecked
                Me.SetupToolStripButton.CheckState = CheckState.Unchecked
                Me.ReportToolStripButton.CheckState = CheckState.Unchecked
                Me.BulkToolStripButton.CheckState = CheckState.Unchecked
                Me.ResourcesToolStripButton.CheckState = CheckState.Checked

                Me.NewToolStripMenuItem.Enabled = False
                Me.OpenToolStripMenuItem.Enabled = False
                Me.SaveToolStripMenuItem.Enabled = False
                Me.SaveAsToolStripMenuItem.Enabled = False
                Me.SaveAsExcelToolStripMenuItem.Enabled = False

                Me.NewToolStripButton.Enabled = False
                Me.OpenToolStripButton.Enabled = False
                Me.SaveToolStripButton.Enabled = False

                Me.BulkDataToolStripMenuItem.Enabled = False
                Me.RestoreScoreCardToolStripMenuItem.Enabled = False

                Me.PageSetupToolStripMenuItem.Enabled = False
                Me.PrintToolStripMenuItem.Enabled = False
                Me.PrintPreviewToolStripMenuItem.Enabled = False

                Me.PrintToolStripButton.Enabled = False
                Me.PrintPreviewToolStripButton.Enabled = False

                Me.TrafficFlagsToolStripButton.Enabled = False

                'KPI charts 
                Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"

                Me.DollarToolStripButton.Enabled = False
                Me.PercentToolStripButton.Enabled = False
                Me.CommaToolStripButton.Enabled = False

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = False
                Me.CutToolStripMenuItem.Enabled = False
                Me.CopyToolStripMenuItem.Enabled = False
                Me.PasteToolStripMenuItem.Enabled = False
                Me.PasteSpecialToolStripMenuItem.Enabled = False

                Me.InsertPageBreakToolStripMenuItem.Enabled = False
                Me.RemovePageBreakToolStripMenuItem.Enabled = False

                Me.FontToolStripMenuItem.Enabled = False
                Me.AlignmentToolStripMenuItem.Enabled = False
                Me.CellToolStripMenuItem.Enabled = False
                Me.ProtectionToolStripMenuItem.Enabled = False

                Me.OptionsToolStripMenuItem.Enabled = False

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = False
                Me.ShowKPIChartsToolStripComboBox.Visible = False
                Me.ShowKPIChartsModeToolStripComboBox.Visible = False
                Me.BulkDataToolStripComboBox.Visible = False

                'hide the form not 
                Me.ReportGroupBox.Visible = False

                'hide/show the toolstrip container
                Me.MainTableLayoutPanel.Visible = False
                Me.ReportTableLayoutPanel.Visible = False
                Me.ImportTableLayoutPanel.Visible = False

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = False

                'open all resource windows
                Me.ResPanel.Visible = True
                ' ResPanel is made visible before ShowAllContents. Every other case hides the
                ' panel and calls HideAllContents.
                Me.dockingManager.ShowAllContents()

                'KPI charts
            Case ProgramMode.SHOW_ALL_KPI_CHARTS

                Me.NewToolStripMenuItem.Enabled = False
                Me.OpenToolStripMenuItem.Enabled = False
                Me.SaveToolStripMenuItem.Enabled = False
                Me.SaveAsToolStripMenuItem.Enabled = False
                Me.SaveAsExcelToolStripMenuItem.Enabled = False

                Me.NewToolStripButton.Enabled = False
                Me.OpenToolStripButton.Enabled = False
                Me.SaveToolStripButton.Enabled = False

                Me.BulkDataToolStripMenuItem.Enabled = False
                Me.RestoreScoreCardToolStripMenuItem.Enabled = False

                Me.PageSetupToolStripMenuItem.Enabled = True
                Me.PrintToolStripMenuItem.Enabled = True
                Me.PrintPreviewToolStripMenuItem.Enabled = True

                Me.PrintToolStripButton.Enabled = True
                Me.PrintPreviewToolStripButton.Enabled = True
                Me.TrafficFlagsToolStripButton.Enabled = False

                Me.DollarToolStripButton.Enabled = False
                Me.PercentToolStripButton.Enabled = False
                Me.CommaToolStripButton.Enabled = False

                Me.ShowHideFormulaBarToolStripMenuItem.Enabled = False
                Me.CutToolStripMenuItem.Enabled = False
                Me.CopyToolStripMenuItem.Enabled = False
                Me.PasteToolStripMenuItem.Enabled = False
                Me.PasteSpecialToolStripMenuItem.Enabled = False

                Me.InsertPageBreakToolStripMenuItem.Enabled = False
                Me.RemovePageBreakToolStripMenuItem.Enabled = False


                Me.FontToolStripMenuItem.Enabled = False
                Me.AlignmentToolStripMenuItem.Enabled = False
                Me.CellToolStripMenuItem.Enabled = False
                Me.ProtectionToolStripMenuItem.Enabled = False

                Me.OptionsToolStripMenuItem.Enabled = False

                'KPI charts
                Me.ShowKPIChartsToolStripButton.Visible = True
                Me.ShowKPIChartsToolStripComboBox.Visible = True
                Me.ShowKPIChartsModeToolStripComboBox.Visible = True
                Me.BulkDataToolStripComboBox.Visible = False

                'make the resources panel invisible
                Me.ResPanel.Visible = False
                'close all resource windows
                Me.dockingManager.HideAllContents()
                'hide/show the toolstrip container
                Me.MainTableLayoutPanel.Visible = False
                Me.ReportTableLayoutPanel.Visible = False
                Me.ImportTableLayoutPanel.Visible = False

                ' WorkBookView4 is set up before the chart container is shown and docked to fill
                ' the window. This mode is also the one case where the KPI charts were not removed
                ' above.
                Call Initialize_WorkBookView4()

                'KPI charts
                Me.ShowAllGrphsToolStripContainer.Visible = True
                Me.ShowAllGrphsToolStripContainer.Dock = DockStyle.Fill
        End Select


    End Sub


    ''' <summary>
    ''' Writes Tern1's contents to Templates\Your Notes under the startup path, naming the file
    ''' after SelFilePath without its extension. For example, "C:\Videos\Intro.wmv" gives
    ''' "...\Templates\Your Notes\Intro.rtf", the same path LoadMergeTemplate reads. A null or empty
    ''' SelFilePath saves nothing.
    ''' </summary>
    Private Sub SaveTernWindow()
        'Saving the tern file
        If String.IsNullOrEmpty(SelFilePath) = False Then
            Dim TrainingDoc As String = System.Windows.Forms.Application.StartupPath & "\Templates\Your Notes\" & System.IO.Path.GetFileNameWithoutExtension(SelFilePath) & ".rtf"
            If System.IO.File.Exists(TrainingDoc) Then
                ' Any existing notes file for this name is deleted before Tern1 writes the new
                ' one.
                Kill(TrainingDoc)
            End If
            ' The bar is rebuilt only when the save succeeds, so a newly created notes file shows
            ' up as a button.
            If Tern1.SaveTerFile(TrainingDoc) Then
                RefreshYourNotesBar()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Finds the leaf whose bar is titled "Your Notes", removes it and builds a new bar from the
    ''' files now in that folder. The new leaf is added at the end of RootSequence, which moves the
    ''' notes bar to the end of the wrap order used by SetButtonClicked.
    ''' </summary>
    Private Sub RefreshYourNotesBar()

        Dim tgeTmp As Crownwood.DotNetMagic.Controls.TabGroupLeaf
        Dim New_Bar, Cur_Bar As OutlookBar

        Dim iLoop As Integer
        Cur_Bar = Nothing
        Dim bmp As Image
        'get the current outlook bar
        tgeTmp = Me.TabbedGroups1.FirstLeaf
        Dim CurButton As ButtonWithStyle = Nothing
        ' The walk stops on the first leaf whose bar title matches exactly. If none matches,
        ' tgeTmp ends as Nothing when it reaches Remove.
        Do While Not tgeTmp Is Nothing
            Cur_Bar = CType(tgeTmp.TabPages(0).Control, OutlookBar)
            If Cur_Bar.TitleBar.Text = "Your Notes" Then
                Exit Do
            End If
            tgeTmp = Me.TabbedGroups1.NextLeaf(tgeTmp)
        Loop
        'delete the current outlook bar
        Me.TabbedGroups1.RootSequence.Remove(tgeTmp)

        'create a new Outlook bar
        'reset the buttons in the outlook bar 
        Dim di As DirectoryInfo
        Dim NewFiles() As FileInfo
        Dim NoteFile As FileInfo
        Dim DirectoryNm As String
        di = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Templates\Your Notes")
        ' The bar title comes from the folder's own name, "Your Notes", which is the text the
        ' title search above looks for on the next refresh.
        DirectoryNm = di.Name ' set the current path

        NewFiles = di.GetFiles ' get all the files in the current path
        ' The same click, panel and wheel handlers are wired as on the other bars, so the rebuilt
        ' bar takes part in button pushing and wheel scrolling.
        New_Bar = New OutlookBar(DirectoryNm, String.Empty, DirectoryNm, String.Empty, ArrowButton.None, AddressOf OnTitleClick, AddressOf OnButtonClick, AddressOf OnPanelClick, AddressOf OnMouse_Wheel)
        New_Bar.TitleBar.ActAsButton = ActAsButton.JustArrow
        ' Records the new bar's fore colour in bk_ForeColorOfTitleBar, a field shared with the
        ' rest of the form.
        bk_ForeColorOfTitleBar = New_Bar.ForeColor

        For iLoop = 0 To NewFiles.Length - 1
            NoteFile = CType(NewFiles.GetValue(iLoop), FileInfo)
            ' LCase makes the test case-insensitive, so ".ICO" files are skipped too, and every
            ' other file becomes a button.
            If LCase(NoteFile.Extension) <> ".ico" Then
                ' The file's associated shell icon is turned into the button bitmap.
                bmp = Icon.ExtractAssociatedIcon(NoteFile.FullName).ToBitmap
                ' Each button is given the file's full path plus a caption without the extension;
                ' for example, "Intro.rtf" is shown as "Intro".
                New_Bar.AddButton(NoteFile.FullName, Path.GetFileNameWithoutExtension(NoteFile.Name), bmp)
            End If
        Next

        ' add the tab Group leaf
        tgeTmp = Me.TabbedGroups1.RootSequence.AddNewLeaf
        ' add the tab page
        tgeTmp.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("OutlookBar", New_Bar))
        ' The leaf gets no extra space, cannot shrink below the bar's requested size and has its
        ' resize bar locked.
        tgeTmp.Space = 0
        tgeTmp.MinimumSize = New_Bar.MinimumRequestedSize
        tgeTmp.ResizeBarLock = True
    End Sub


    ''' <summary>
    ''' The parameter hides the form's SelFilePath, so this loads notes for the path passed in. It
    ''' reads the matching rtf under Templates\Your Notes when one exists, and otherwise the
    ''' TrainingDocumentation.rtf template in the startup folder.
    ''' </summary>
    Private Sub LoadMergeTemplate(ByVal SelFilePath As String)
        Dim TrainingDoc As String = System.Windows.Forms.Application.StartupPath & "\Templates\Your Notes\" & System.IO.Path.GetFileNameWithoutExtension(SelFilePath) & ".rtf"
        If System.IO.File.Exists(TrainingDoc) = True Then
            Tern1.ReadTerFile(TrainingDoc)
        Else
            Tern1.ReadTerFile(System.Windows.Forms.Application.StartupPath & "\TrainingDocumentation.rtf")
        End If


        ' Uses the file name without its extension, for example "Intro" for "...\Intro.wmv".
        Dim VideoName As String = System.IO.Path.GetFileNameWithoutExtension(SelFilePath)
        'Replace merge fields in the document with relevant information
        Tern1.TerMergeFields("Videoname", VideoName, True)
        ' The current date and time at load are merged into the Date field.
        Tern1.TerMergeFields("Date", Date.Now, True)
        'replace "name of file" with name of Rtf file- based on the template file name
        Tern1.TerMergeFields("Name of file", TrainingDoc, True)

        'Position the cursor on the first page and clear the modified flag
        Tern1.TerSetPagePos(0, 0)
        ' The modified flag is cleared after merging, so the merged values alone do not mark the
        ' document as changed by the user.
        Tern1.TerSetModify(False)
    End Sub

    ''' <summary>
    ''' Closes any open video window, then either reports a missing file or opens a new frmVideo for
    ''' SelFilePath in the bottom-right corner of the primary screen.
    ''' </summary>
    Private Sub LoadVideo(ByVal SelFilePath As String)
        Try
            If (Not VideoForm Is Nothing AndAlso Not VideoForm.IsDisposed) Then
                VideoForm.Close()
            End If
            ' When the file is missing, an information message is shown and no window opens. The
            ' previous video has already been closed.
            If Not System.IO.File.Exists(SelFilePath) Then
                MessageBox.Show("The video file cannot be located." & ControlChars.NewLine &
                    "This could be because the product is a trial version." & ControlChars.NewLine & _
                    "Please, contact BRADANOR to download all video files." & ControlChars.NewLine & _
                    ControlChars.NewLine & "Contact Details:" & ControlChars.NewLine & ControlChars.NewLine & _
                    "        Web: www.bradanor.example" & ControlChars.NewLine & _
                    "        Email: team@bradanor.example" & ControlChars.NewLine & _
                    "        Phone: (02) 5550 0100" & ControlChars.NewLine & _
                    "        International: (+612) 5550 0100" & ControlChars.NewLine & _
                    "        Fax: (02) 5550 0199", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                VideoForm = New frmVideo
                VideoForm.MovieFilePath = SelFilePath

                Dim iXPos, iYPos As Integer
                Dim srcBounds As System.Drawing.Rectangle
                srcBounds = Screen.PrimaryScreen.WorkingArea
                ' The position is the working-area size minus the form size. For example, a
                ' 1920x1040 working area and a 640x480 form place the window at (1280, 560).
                iXPos = srcBounds.Width - VideoForm.Size.Width
                iYPos = srcBounds.Height - VideoForm.Size.Height
                VideoForm.Location = New Point(iXPos, iYPos)
                VideoForm.Show()
            End If
        Catch ex As Exception
            ' Any exception from closing, creating or showing the video window is reported by its
            ' message, and the main form carries on.
            MessageBox.Show(ex.Message, "Error in LoadVideo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class
