Imports SpreadsheetGear
Imports SpreadsheetGear.Drawing
Imports SpreadsheetGear.Windows.Forms

Public Class frmImportWiz

#Region "Variable Declaration"
    ''' <summary>
    ''' Holds the workbook opened from the chosen file and its first sheet; LoadTemplateToSpread
    ''' sets both, and btnOK_Click reads the import data from WorkSheet3.
    ''' </summary>
    Private workbook3 As IWorkbook
    Private WorkSheet3 As IWorksheet

    ''' <summary>
    ''' The caller supplies both views through the write-only properties below. Both must be
    ''' assigned before OK is clicked, because btnOK_Click locks both and writes into view 1's
    ''' HistoricalData sheet.
    ''' </summary>
    Private m_WorkbookView1 As WorkbookView
    Private m_WorkbookView3 As WorkbookView
#End Region

#Region "Properties Declaration"
    Public WriteOnly Property WorkbookView1() As WorkbookView
        Set(ByVal value As WorkbookView)
            m_WorkbookView1 = value
        End Set
    End Property

    Public WriteOnly Property WorkbookView3() As WorkbookView
        Set(ByVal value As WorkbookView)
            m_WorkbookView3 = value
        End Set
    End Property
#End Region
    Private Sub frmImportWiz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Import Wizard"
        ' Decrypts the settings file to a working copy, reads the remembered export path from it,
        ' then deletes the copy. If the key is absent, the path box stays empty.
        clsCommonMod.DecryptFile(Application.StartupPath & "\Settings.ini", Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
        ImpFilePathTextBox.Text = INIAcc.INIRead(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini", "Application", "LastExportedXLSFilePath", "")

        If System.IO.File.Exists(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini") Then Kill(Decrypted_FileDir & "\" & VersionCode & "_Settings.ini")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        '    Browse for Template file
        OpenFileDialog1.Title = "Select File"
        ' Always starts in My Documents, not at the remembered export path.
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog1.Filter = MyAppInfo.AppTitle & " File (*.xls)|*.xls"
        OpenFileDialog1.FileName = ""

        ' Cancelling the dialog keeps whatever path was already shown.
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ImpFilePathTextBox.Text = OpenFileDialog1.FileName
        Else
            Exit Sub
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The path box is read-only, so its text comes only from the settings file or from Browse.
        If String.IsNullOrEmpty(ImpFilePathTextBox.Text) Then
            MessageBox.Show("Please,select the location of the file first.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Both locks are held for the whole import. The Finally block releases them even on the
        ' early Exit Sub below.
        m_WorkbookView1.GetLock()
        m_WorkbookView3.GetLock()

        Try
            '    Load selected file to Spreadsheet
            If Not LoadTemplateToSpread() Then
                MessageBox.Show("Selected file is not exported by KPI ScoredCard." & vbCrLf & "Please, select the file again.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'search KPI from the table
            Dim strImpProp, strLowProp As String
            Dim intcol, intMonthCol, intRow, intKPIID, intSearchRow As Integer
            Dim dtmImpDate, dtmSearchDate As Date
            Dim intStartRow As Integer

            ' The import sheet is read in blocks of five rows, starting at row 3. A block's first
            ' row has a number in column 0 and month dates from column 2 on. The next two rows
            ' have an "Actual" or "Target" label in column 0 and values under each date. The loop
            ' ends at the first block whose column-0 cell is empty.
            intRow = 3
            Do While (Not WorkSheet3.Cells(intRow, 0).Value Is Nothing)
                ' Each block starts at row 11; the search below moves intStartRow to each
                ' month's row.
                intStartRow = 11
                intKPIID = CInt(WorkSheet3.Cells(intRow, 0).Value)
                ' The target column is 4 plus the block's KPI number. For example, 3 gives column 7.
                intcol = 4 + intKPIID
                intMonthCol = 1

                strImpProp = Trim(WorkSheet3.Cells(intRow + 1, intMonthCol - 1).Text)
                strLowProp = Trim(WorkSheet3.Cells(intRow + 2, intMonthCol - 1).Text)

                ' Months are read left to right until the first blank date cell in the block's
                ' first row.
                Do Until (String.IsNullOrEmpty(Trim(WorkSheet3.Cells(intRow, intMonthCol + 1).Text)))

                    '    make date for the cell
                    dtmImpDate = AlterDateString(Trim(WorkSheet3.Cells(intRow, intMonthCol + 1).Text))

                    '    and match with the import format data

                    For intSearchRow = 11 To 299 Step 4

                        ' HistoricalData dates sit in column 3 on rows 11, 15, …, 299. Each month
                        ' is searched from row 11, so the months may come in any order.
                        dtmSearchDate = AlterDateString(Trim(m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(intSearchRow, 3).Text))

                        If (dtmImpDate.Month = dtmSearchDate.Month And dtmImpDate.Year = dtmSearchDate.Year) Then
                            '   find the row number
                            intStartRow = intSearchRow

                            Exit For
                        End If

                    Next

                    ' A month that matches no row of the history is skipped.
                    If intSearchRow <= 299 Then
                        ' An Actual value goes to the matched row and a Target value to the row just
                        ' below it.
                        If (strImpProp = "Actual") Then
                            '    set actual value to Historical Data
                            m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(intStartRow, intcol).Value = WorkSheet3.Cells(intRow + 1, intMonthCol + 1).Value
                            ' Sets the IsScoreCardModified flag that other code reads.
                            IsScoreCardModified = True
                        ElseIf (strImpProp = "Target") Then
                            '    set target value to Historical Data
                            m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(intStartRow + 1, intcol).Value = WorkSheet3.Cells(intRow + 1, intMonthCol + 1).Value
                            IsScoreCardModified = True
                        End If

                        ' The third row is used only when it is labelled Target. It then overwrites
                        ' any target written from the second row.
                        If (strLowProp = "Target") Then
                            '    set target value to Historical Data
                            m_WorkbookView1.ActiveWorkbook.Worksheets("HistoricalData").Cells(intStartRow + 1, intcol).Value = WorkSheet3.Cells(intRow + 2, intMonthCol + 1).Value
                            IsScoreCardModified = True
                        End If
                    End If

                    intMonthCol = intMonthCol + 1
                Loop

                ' Moves to the next five-row block.
                intRow = intRow + 5
            Loop

            '    the file is successfully imported
            MessageBox.Show("Imported successfully!", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            ' OK tells the caller that the import finished. On an exception the dialog stays open,
            ' and cells already written stay changed.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView1.ReleaseLock()
            m_WorkbookView3.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the file using the current culture and shows its first sheet in view 3. Returns True
    ''' only when cell A1 holds "KPISC". Any failure to open also returns False, so the caller shows
    ''' the same message in both cases.
    ''' </summary>
    Private Function LoadTemplateToSpread() As Boolean


        ' This lock runs inside the lock btnOK_Click already holds on the same view, and Finally
        ' releases it.
        m_WorkbookView3.GetLock()
        '    Open selected file of Spreadsheet with proper template
        Try
            workbook3 = Factory.GetWorkbook(ImpFilePathTextBox.Text, System.Globalization.CultureInfo.CurrentCulture)
            m_WorkbookView3.ActiveWorkbook = workbook3
            m_WorkbookView3.ActiveWorksheet = workbook3.Worksheets.Item(0)

            WorkSheet3 = m_WorkbookView3.ActiveWorksheet

            If WorkSheet3.Cells(0, 0).Value = "KPISC" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        Finally
            m_WorkbookView3.ReleaseLock()
        End Try

    End Function

End Class
