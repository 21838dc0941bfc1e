Imports System.IO.Path
''' <summary>
''' Modal dialog: the caller sets CurScorecardFilePath, shows the form, and reads BkFilePath only
''' when the result is OK.
''' </summary>
Public Class frmBackUpFileList
    ''' <summary>
    ''' This must be set before the form loads, because Load builds the backup folder path from it
    ''' and the OK prompt shows its file name.
    ''' </summary>
    Dim m_CurScorecardFilePath As String
    ''' <summary>
    ''' This is filled from the selected row when OK is pressed, even if the user then answers No.
    ''' It can therefore hold a path after a later Cancel.
    ''' </summary>
    Dim m_BkFilePath As String
    Dim lvwColumnSorter As ListViewColumnSorter = Nothing
    Private Sub BkFileListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles BkFileListView.ColumnClick
        ' Clicking the column already sorted flips its direction. Clicking any other column
        ' switches to that column in ascending order, so clicking Size twice gives ascending, then
        ' descending.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.SortOrder = Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.SortOrder = Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.SortOrder = Windows.Forms.SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.SortOrder = Windows.Forms.SortOrder.Ascending
        End If
        ' Perform the sort with these new sort options.
        BkFileListView.Sort()
    End Sub
    Public ReadOnly Property BkFilePath() As String
        Get
            Return m_BkFilePath
        End Get
    End Property
    Public WriteOnly Property CurScorecardFilePath() As String
        Set(ByVal vData As String)
            m_CurScorecardFilePath = vData
        End Set
    End Property
    ''' <summary>
    ''' Double-clicking a row runs the same confirmation as OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, BkFileListView.DoubleClick
        If BkFileListView.SelectedItems.Count > 0 Then
            ' The row's Tag holds the full path written by PopulateBkFileListView, while the
            ' visible text is only the name without its extension.
            m_BkFilePath = BkFileListView.SelectedItems(0).Tag
            Dim box_result As System.Windows.Forms.DialogResult
            Dim message_text As String
            message_text = "This will replace the current '" & GetFileName(m_CurScorecardFilePath) & "' with '" & GetFileName(m_BkFilePath) & "'" & ControlChars.NewLine & "Would you like to continue?"
            box_result = MessageBox.Show(message_text, MyAppInfo.AppTitle, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
                           MessageBoxDefaultButton.Button1)
            If box_result = Windows.Forms.DialogResult.Yes Then
                ' The file is checked again here because it may have been removed after the list
                ' was built. If it is gone, the dialog stays open.
                If System.IO.File.Exists(BkFileListView.SelectedItems(0).Tag) = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show("File does not exist.", MyAppInfo.AppTitle, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, _
                        MessageBoxDefaultButton.Button1)
                End If
            End If
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' This runs once, from Load. Calling it again would add the three columns a second time.
    ''' </summary>
    Private Sub PopulateBkFileListView()
        Try
            With BkFileListView
                .View = View.Details
                .SmallImageList = ImageList1
                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False
                .Columns.Add("Name", 170, HorizontalAlignment.Left)
                .Columns.Add("Size", 100, HorizontalAlignment.Left)
                .Columns.Add("Date Created", 150, HorizontalAlignment.Left)
            End With
            Dim i As Integer
            Dim curDirInfo As System.IO.DirectoryInfo
            Dim curFileInfo As System.IO.FileInfo
            Dim curFileInfos() As System.IO.FileInfo
            Dim curFileDisplayName As String
            Dim curLvwItem As ListViewItem

            ' The folder is the startup directory plus BackUp plus the scorecard name without its
            ' extension, for example StartupPath\BackUp\Sales for Sales.kpi. Any error, such as a
            ' missing folder, is caught below and shown.
            curDirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\BackUp\" & System.IO.Path.GetFileNameWithoutExtension(m_CurScorecardFilePath))
            curFileInfos = curDirInfo.GetFiles()

            For i = 0 To curFileInfos.Length - 1
                curFileInfo = curFileInfos.GetValue(i)
                ' LCase makes ".SBK" match as well; files with any other extension are skipped.
                If LCase(curFileInfo.Extension) = ".sbk" Then
                    curFileDisplayName = System.IO.Path.GetFileNameWithoutExtension(curFileInfo.FullName)
                    ' Image index 1 of ImageList1 is used for every row.
                    curLvwItem = BkFileListView.Items.Add(curFileDisplayName, 1)
                    curLvwItem.SubItems.Add(curFileInfo.Length)
                    curLvwItem.SubItems.Add(curFileInfo.CreationTime)
                    curLvwItem.Tag = curFileInfo.FullName
                End If
            Next i
            ' Rows are ordered with the sorter's current column and direction.
            BkFileListView.Sort()
            If BkFileListView.Items.Count > 0 Then
                ' Preselecting the first row lets OK work straight away. HideSelection is False,
                ' so the highlight stays visible when the list loses focus.
                BkFileListView.Items(0).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateBkFileListView", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Sub New()
        InitializeComponent()
        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control.
        lvwColumnSorter = New ListViewColumnSorter()
        ' The sorter is attached before any rows exist, so it governs every later Sort call and
        ' column click.
        BkFileListView.ListViewItemSorter = lvwColumnSorter
        BkFileListView.Sorting = Windows.Forms.SortOrder.Ascending
        BkFileListView.AutoArrange = True
    End Sub

    Private Sub frmBackUpFileList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This replaces the designer's placeholder caption.
        Me.Text = "Files Backed Up"
        PopulateBkFileListView()
    End Sub
End Class
