Imports SpreadsheetGear

''' <summary>
''' Copies the active worksheet's print settings into the dialog's controls when it loads, then
''' checks the numeric fields on OK and writes every setting back. Load and OK each take the
''' workbook view's lock and release it in a Finally, so every worksheet read or write happens under
''' the lock. CurWorkBookView must be set before the form is shown, because Load uses m_WorkBookView
''' at once. CurWorkSheet is captured at Load and reused by OK, so OK writes to the sheet that was
''' active when the dialog opened. Cancel closes the dialog without touching the worksheet.
''' </summary>
Public Class frmPageSetup

    Private Sub frmPageSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Page Setup"

        ' The lock is paired with ReleaseLock in the Finally, so it is freed even if reading a
        ' setting throws.
        m_WorkBookView.GetLock()
        Try
            CurWorkSheet = m_WorkBookView.ActiveWorkbook.ActiveWorksheet
            Dim tabName As String = CurWorkSheet.Name
            ' The tab title depends on the sheet name; any name not listed keeps the designer's
            ' "Page Setup" title.
            If (tabName = "ScorecardCurrent") Then
                TabControl1.TabPages(0).Title = "Data"
            ElseIf (tabName = "Setup") Then
                TabControl1.TabPages(0).Title = "Setup"
            ElseIf (tabName = "Sheet1") Then
                TabControl1.TabPages(0).Title = "Report"
            ElseIf (tabName = "HistoricalData") Then
                TabControl1.TabPages(0).Title = "Bulk"
            End If
            HeaderTextBox.Text = CurWorkSheet.PageSetup.CenterHeader
            FooterTextBox.Text = CurWorkSheet.PageSetup.CenterFooter
            ' "{0:F}" gives two decimals, so 0.75 shows as "0.75" and 1 shows as "1.00", using the
            ' current culture's decimal separator.
            TopMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.TopMargin)
            BottomMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.BottomMargin)
            LeftMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.LeftMargin)
            RightMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.RightMargin)
            HeaderMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.HeaderMargin)
            FooterMarginTextBox.Text = String.Format("{0:F}", CurWorkSheet.PageSetup.FooterMargin)
            GridLinesCheckBox.Checked = CurWorkSheet.PageSetup.PrintGridlines
            BlackAndWhiteCheckBox.Checked = CurWorkSheet.PageSetup.BlackAndWhite
            HeadingsCheckBox.Checked = CurWorkSheet.PageSetup.PrintHeadings
            CenHorztlyCheckBox.Checked = CurWorkSheet.PageSetup.CenterHorizontally
            CenVertlyCheckBox.Checked = CurWorkSheet.PageSetup.CenterVertically
            ' Any order other than DownThenOver checks OverThenDown, so exactly one radio button
            ' is always checked after load.
            If CurWorkSheet.PageSetup.Order = SpreadsheetGear.Order.DownThenOver Then
                DownThenOverRadioButton.Checked = True
            Else
                OverThenDownRadioButton.Checked = True
            End If
            ' The integer page counts are assigned to Text by implicit conversion, so 2 becomes
            ' "2".
            FitToPagesTallTextBox.Text = CurWorkSheet.PageSetup.FitToPagesTall
            FitToPagesWideTextBox.Text = CurWorkSheet.PageSetup.FitToPagesWide
            FitToPagesCheckBox.Checked = CurWorkSheet.PageSetup.FitToPages
            ' Called directly because assigning Checked its current value raises no
            ' CheckStateChanged event, and the two count boxes would then keep the wrong Enabled
            ' state.
            FitToPagesCheckBox_CheckStateChanged(sender, e)
        Finally
            m_WorkBookView.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Supplied by the caller through CurWorkBookView and used only for locking and for finding the
    ''' active worksheet.
    ''' </summary>
    Private m_WorkBookView As SpreadsheetGear.Windows.Forms.WorkbookView
    Public WriteOnly Property CurWorkBookView() As SpreadsheetGear.Windows.Forms.WorkbookView
        Set(ByVal value As SpreadsheetGear.Windows.Forms.WorkbookView)
            Me.m_WorkBookView = value
        End Set
    End Property

    ''' <summary>
    ''' Set in Load and read in btnOK_Click, which can only run after Load.
    ''' </summary>
    Private CurWorkSheet As IWorksheet

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        m_WorkBookView.GetLock()
        Try
            'Validate settings for numeric values
            If IsNumeric(TopMarginTextBox.Text) = False Then
                ' Each failed check warns, focuses the field, selects its text and exits, leaving
                ' the dialog open while the Finally still releases the lock. IsNumeric accepts
                ' "1.5" but rejects "" and "abc".
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                TopMarginTextBox.Focus()
                TopMarginTextBox.SelectAll()
                Exit Sub
            End If
            If IsNumeric(BottomMarginTextBox.Text) = False Then
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                BottomMarginTextBox.Focus()
                BottomMarginTextBox.SelectAll()
                Exit Sub
            End If
            If IsNumeric(LeftMarginTextBox.Text) = False Then
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                LeftMarginTextBox.Focus()
                LeftMarginTextBox.SelectAll()
                Exit Sub
            End If
            If IsNumeric(RightMarginTextBox.Text) = False Then
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                RightMarginTextBox.Focus()
                RightMarginTextBox.SelectAll()
                Exit Sub
            End If
            If IsNumeric(HeaderMarginTextBox.Text) = False Then
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                HeaderMarginTextBox.Focus()
                HeaderMarginTextBox.SelectAll()
                Exit Sub
            End If
            If IsNumeric(FooterMarginTextBox.Text) = False Then
                MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                FooterMarginTextBox.Focus()
                FooterMarginTextBox.SelectAll()
                Exit Sub
            End If
            ' The page-count boxes are checked only while fit-to-pages is on, so text in the
            ' disabled boxes never blocks OK.
            If FitToPagesCheckBox.Checked Then
                If (IsNumeric(FitToPagesWideTextBox.Text) = False) Then
                    MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    FitToPagesWideTextBox.Focus()
                    FitToPagesWideTextBox.SelectAll()
                    Exit Sub
                End If
                If (IsNumeric(FitToPagesTallTextBox.Text) = False) Then
                    MessageBox.Show("This is not a valid measurement.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    FitToPagesTallTextBox.Focus()
                    FitToPagesTallTextBox.SelectAll()
                    Exit Sub
                End If
            End If
            'End of validation for numeric values

            ' Header and footer text are written only after validation, so Cancel after a failed
            ' check still leaves the sheet as it was.
            CurWorkSheet.PageSetup.CenterHeader = HeaderTextBox.Text
            CurWorkSheet.PageSetup.CenterFooter = FooterTextBox.Text
            CurWorkSheet.PageSetup.TopMargin = TopMarginTextBox.Text
            ' The margin text, already checked by IsNumeric, is converted to a number implicitly
            ' on assignment.
            CurWorkSheet.PageSetup.BottomMargin = BottomMarginTextBox.Text
            CurWorkSheet.PageSetup.LeftMargin = LeftMarginTextBox.Text
            CurWorkSheet.PageSetup.RightMargin = RightMarginTextBox.Text
            CurWorkSheet.PageSetup.HeaderMargin = HeaderMarginTextBox.Text
            CurWorkSheet.PageSetup.FooterMargin = FooterMarginTextBox.Text
            CurWorkSheet.PageSetup.PrintGridlines = GridLinesCheckBox.Checked
            CurWorkSheet.PageSetup.BlackAndWhite = BlackAndWhiteCheckBox.Checked
            CurWorkSheet.PageSetup.PrintHeadings = HeadingsCheckBox.Checked
            CurWorkSheet.PageSetup.CenterHorizontally = CenHorztlyCheckBox.Checked
            CurWorkSheet.PageSetup.CenterVertically = CenVertlyCheckBox.Checked
            ' If neither button or both buttons are checked, the existing order is left unchanged.
            ' Load always checks one button, and the two share a group box, so they exclude each
            ' other.
            If DownThenOverRadioButton.Checked = True And OverThenDownRadioButton.Checked = False Then
                CurWorkSheet.PageSetup.Order = SpreadsheetGear.Order.DownThenOver
            ElseIf DownThenOverRadioButton.Checked = False And OverThenDownRadioButton.Checked = True Then
                CurWorkSheet.PageSetup.Order = SpreadsheetGear.Order.OverThenDown
            End If
            ' With fitting off, both counts reset to 1, so an earlier setting of 2 wide by 3 tall
            ' is discarded.
            If FitToPagesCheckBox.Checked = True Then
                CurWorkSheet.PageSetup.FitToPagesTall = FitToPagesTallTextBox.Text
                CurWorkSheet.PageSetup.FitToPagesWide = FitToPagesWideTextBox.Text
            Else
                CurWorkSheet.PageSetup.FitToPagesTall = 1
                CurWorkSheet.PageSetup.FitToPagesWide = 1
            End If
            ' FitToPages is written after the counts, so the counts are already in place when
            ' fitting is switched on.
            CurWorkSheet.PageSetup.FitToPages = FitToPagesCheckBox.Checked
            ' Reached only after every validation has passed and every setting has been written.
            IsScoreCardModified = True
            ' ShowDialog's caller sees OK only on this path. Close runs inside the Try, and the
            ' lock is released in the Finally afterwards.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Finally
            m_WorkBookView.ReleaseLock()
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written to the worksheet here, so changes made in the dialog are simply
        ' dropped.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps both count boxes enabled exactly when fit-to-pages is checked. Load calls this once
    ''' directly, and the checkbox event calls it after that.
    ''' </summary>
    Private Sub FitToPagesCheckBox_CheckStateChanged(sender As Object, e As System.EventArgs) Handles FitToPagesCheckBox.CheckStateChanged
        Me.FitToPagesWideTextBox.Enabled = Me.FitToPagesCheckBox.Checked
        Me.FitToPagesTallTextBox.Enabled = Me.FitToPagesCheckBox.Checked
    End Sub

End Class
