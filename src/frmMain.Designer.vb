Imports VB = Microsoft.VisualBasic
Partial Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ChartArea4 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend7 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series7 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Title7 As Dundas.Charting.WinControl.Title = New Dundas.Charting.WinControl.Title
        Dim ChartArea2 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend5 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series5 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Title5 As Dundas.Charting.WinControl.Title = New Dundas.Charting.WinControl.Title
        Dim ChartArea3 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend6 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series6 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Title6 As Dundas.Charting.WinControl.Title = New Dundas.Charting.WinControl.Title
        Dim ChartArea1 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend4 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series4 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Title4 As Dundas.Charting.WinControl.Title = New Dundas.Charting.WinControl.Title
        Dim ChartArea5 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend8 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series8 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Dim Title8 As Dundas.Charting.WinControl.Title = New Dundas.Charting.WinControl.Title
        Dim GaugeLabel2 As Dundas.Gauges.WinControl.GaugeLabel = New Dundas.Gauges.WinControl.GaugeLabel
        Dim GaugeLabel1 As Dundas.Gauges.WinControl.GaugeLabel = New Dundas.Gauges.WinControl.GaugeLabel
        Dim LinearGauge1 As Dundas.Gauges.WinControl.LinearGauge = New Dundas.Gauges.WinControl.LinearGauge
        Dim LinearPointer1 As Dundas.Gauges.WinControl.LinearPointer = New Dundas.Gauges.WinControl.LinearPointer
        Dim LinearScale1 As Dundas.Gauges.WinControl.LinearScale = New Dundas.Gauges.WinControl.LinearScale
        Dim InputValue1 As Dundas.Gauges.WinControl.InputValue = New Dundas.Gauges.WinControl.InputValue
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.ResPanel = New System.Windows.Forms.Panel
        Me.OutlookbarPanel = New System.Windows.Forms.Panel
        Me.TabbedGroups1 = New Crownwood.DotNetMagic.Controls.TabbedGroups
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.DownToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.UpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.SyncToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ShowAllGrphsToolStripContainer = New System.Windows.Forms.ToolStripContainer
        Me.WorkbookView4 = New SpreadsheetGear.Windows.Forms.WorkbookView
        Me.ReportTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.FormulaBar2 = New SpreadsheetGear.Windows.Forms.FormulaBar
        Me.WorkbookView2 = New SpreadsheetGear.Windows.Forms.WorkbookView
        Me.ReportGroupBox = New System.Windows.Forms.GroupBox
        Me.ExportGroupBox = New System.Windows.Forms.GroupBox
        Me.ExportButton = New System.Windows.Forms.Button
        Me.ExportCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GraphTypeCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.KPIGroupBox = New System.Windows.Forms.GroupBox
        Me.KPICheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.GenReportButton = New System.Windows.Forms.Button
        Me.EndPeriodComboBox = New System.Windows.Forms.ComboBox
        Me.StartPeriodComboBox = New System.Windows.Forms.ComboBox
        Me.GraphsComboBox = New System.Windows.Forms.ComboBox
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.EndPeriodLabel = New System.Windows.Forms.Label
        Me.StartPeriodLabel = New System.Windows.Forms.Label
        Me.GraphsLabel = New System.Windows.Forms.Label
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.ImportTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.FormulaBar3 = New SpreadsheetGear.Windows.Forms.FormulaBar
        Me.WorkbookView3 = New SpreadsheetGear.Windows.Forms.WorkbookView
        Me.MainTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.FormulaBar1 = New SpreadsheetGear.Windows.Forms.FormulaBar
        Me.WorkbookView1 = New SpreadsheetGear.Windows.Forms.WorkbookView
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.GraphPanel = New System.Windows.Forms.Panel
        Me.Chart6 = New Dundas.Charting.WinControl.Chart
        Me.Chart4 = New Dundas.Charting.WinControl.Chart
        Me.Chart3 = New Dundas.Charting.WinControl.Chart
        Me.Chart2 = New Dundas.Charting.WinControl.Chart
        Me.Chart5 = New Dundas.Charting.WinControl.Chart
        Me.GaugeContainer1 = New Dundas.Gauges.WinControl.GaugeContainer
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.BulkDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportBulkDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportBulkDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.RestoreScoreCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowHideFormulaBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteSpecialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BulkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResourcesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowKPIChartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InsertPageBreakToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemovePageBreakToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlignmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ProtectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TerminologyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HeadingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FYHDTermToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScoreWeightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuickStartTutorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VideoHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OverviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupModuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportModuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BulkModuleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProductRegistrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.DollarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PercentToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CommaToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.TrafficFlagsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.CoachModeToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.CoachModeToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.DataToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SetupToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ReportToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BulkToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ResourcesToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.ShowKPIChartsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ShowKPIChartsToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.ShowKPIChartsModeToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.BulkDataToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ReportContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertPageBreakToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RemovePageBreakToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.OutlookbarPanel.SuspendLayout()
        CType(Me.TabbedGroups1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.ShowAllGrphsToolStripContainer.ContentPanel.SuspendLayout()
        Me.ShowAllGrphsToolStripContainer.SuspendLayout()
        Me.ReportTableLayoutPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ReportGroupBox.SuspendLayout()
        Me.ExportGroupBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.KPIGroupBox.SuspendLayout()
        Me.ImportTableLayoutPanel.SuspendLayout()
        Me.MainTableLayoutPanel.SuspendLayout()
        Me.GraphPanel.SuspendLayout()
        CType(Me.Chart6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GaugeContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ReportContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1016, 645)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1016, 741)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MainPanel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.VScrollBar1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GraphPanel)
        Me.SplitContainer1.Size = New System.Drawing.Size(1016, 645)
        Me.SplitContainer1.SplitterDistance = 456
        Me.SplitContainer1.TabIndex = 0
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.Transparent
        Me.MainPanel.Controls.Add(Me.ResPanel)
        Me.MainPanel.Controls.Add(Me.OutlookbarPanel)
        Me.MainPanel.Controls.Add(Me.ShowAllGrphsToolStripContainer)
        Me.MainPanel.Controls.Add(Me.ReportTableLayoutPanel)
        Me.MainPanel.Controls.Add(Me.ImportTableLayoutPanel)
        Me.MainPanel.Controls.Add(Me.MainTableLayoutPanel)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(1016, 456)
        Me.MainPanel.TabIndex = 29
        '
        'ResPanel
        '
        Me.ResPanel.Location = New System.Drawing.Point(540, 264)
        Me.ResPanel.Name = "ResPanel"
        Me.ResPanel.Size = New System.Drawing.Size(292, 156)
        Me.ResPanel.TabIndex = 34
        '
        'OutlookbarPanel
        '
        Me.OutlookbarPanel.BackColor = System.Drawing.Color.Transparent
        Me.OutlookbarPanel.Controls.Add(Me.TabbedGroups1)
        Me.OutlookbarPanel.Controls.Add(Me.ToolStrip2)
        Me.OutlookbarPanel.Location = New System.Drawing.Point(364, 285)
        Me.OutlookbarPanel.Name = "OutlookbarPanel"
        Me.OutlookbarPanel.Size = New System.Drawing.Size(143, 156)
        Me.OutlookbarPanel.TabIndex = 33
        '
        'TabbedGroups1
        '
        Me.TabbedGroups1.AllowDrop = True
        Me.TabbedGroups1.AtLeastOneLeaf = True
        Me.TabbedGroups1.DisplayTabMode = Crownwood.DotNetMagic.Controls.DisplayTabModes.HideAll
        Me.TabbedGroups1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabbedGroups1.Location = New System.Drawing.Point(0, 25)
        Me.TabbedGroups1.Name = "TabbedGroups1"
        Me.TabbedGroups1.ProminentLeaf = Nothing
        Me.TabbedGroups1.ResizeBarColor = System.Drawing.SystemColors.Control
        Me.TabbedGroups1.Size = New System.Drawing.Size(143, 131)
        Me.TabbedGroups1.TabIndex = 6
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.DownToolStripButton, Me.UpToolStripButton, Me.ToolStripLabel2, Me.SyncToolStripButton})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStrip2.Size = New System.Drawing.Size(143, 25)
        Me.ToolStrip2.TabIndex = 5
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel3.Text = " "
        '
        'DownToolStripButton
        '
        Me.DownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DownToolStripButton.Image = CType(resources.GetObject("DownToolStripButton.Image"), System.Drawing.Image)
        Me.DownToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DownToolStripButton.Name = "DownToolStripButton"
        Me.DownToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DownToolStripButton.Text = "ToolStripButton1"
        Me.DownToolStripButton.ToolTipText = "Down"
        '
        'UpToolStripButton
        '
        Me.UpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpToolStripButton.Image = CType(resources.GetObject("UpToolStripButton.Image"), System.Drawing.Image)
        Me.UpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpToolStripButton.Name = "UpToolStripButton"
        Me.UpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UpToolStripButton.Text = "ToolStripButton2"
        Me.UpToolStripButton.ToolTipText = "Up"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(43, 22)
        Me.ToolStripLabel2.Text = "            "
        '
        'SyncToolStripButton
        '
        Me.SyncToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SyncToolStripButton.Image = CType(resources.GetObject("SyncToolStripButton.Image"), System.Drawing.Image)
        Me.SyncToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SyncToolStripButton.Name = "SyncToolStripButton"
        Me.SyncToolStripButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SyncToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SyncToolStripButton.Text = "Sync"
        '
        'ShowAllGrphsToolStripContainer
        '
        Me.ShowAllGrphsToolStripContainer.BottomToolStripPanelVisible = False
        '
        'ShowAllGrphsToolStripContainer.ContentPanel
        '
        Me.ShowAllGrphsToolStripContainer.ContentPanel.Controls.Add(Me.WorkbookView4)
        Me.ShowAllGrphsToolStripContainer.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ShowAllGrphsToolStripContainer.ContentPanel.Size = New System.Drawing.Size(149, 142)
        Me.ShowAllGrphsToolStripContainer.LeftToolStripPanelVisible = False
        Me.ShowAllGrphsToolStripContainer.Location = New System.Drawing.Point(26, 299)
        Me.ShowAllGrphsToolStripContainer.Name = "ShowAllGrphsToolStripContainer"
        Me.ShowAllGrphsToolStripContainer.RightToolStripPanelVisible = False
        Me.ShowAllGrphsToolStripContainer.Size = New System.Drawing.Size(149, 142)
        Me.ShowAllGrphsToolStripContainer.TabIndex = 32
        Me.ShowAllGrphsToolStripContainer.Text = "ToolStripContainer2"
        Me.ShowAllGrphsToolStripContainer.TopToolStripPanelVisible = False
        '
        'WorkbookView4
        '
        Me.WorkbookView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkbookView4.Location = New System.Drawing.Point(0, 0)
        Me.WorkbookView4.Name = "WorkbookView4"
        Me.WorkbookView4.Size = New System.Drawing.Size(149, 142)
        Me.WorkbookView4.TabIndex = 34
        Me.WorkbookView4.WorkbookSetState = resources.GetString("WorkbookView4.WorkbookSetState")
        '
        'ReportTableLayoutPanel
        '
        Me.ReportTableLayoutPanel.ColumnCount = 1
        Me.ReportTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ReportTableLayoutPanel.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.ReportTableLayoutPanel.Controls.Add(Me.ReportGroupBox, 0, 0)
        Me.ReportTableLayoutPanel.Location = New System.Drawing.Point(232, 10)
        Me.ReportTableLayoutPanel.Name = "ReportTableLayoutPanel"
        Me.ReportTableLayoutPanel.RowCount = 2
        Me.ReportTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.ReportTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ReportTableLayoutPanel.Size = New System.Drawing.Size(702, 234)
        Me.ReportTableLayoutPanel.TabIndex = 31
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FormulaBar2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.WorkbookView2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 143)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(696, 88)
        Me.TableLayoutPanel1.TabIndex = 31
        '
        'FormulaBar2
        '
        Me.FormulaBar2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormulaBar2.Location = New System.Drawing.Point(3, 3)
        Me.FormulaBar2.Name = "FormulaBar2"
        Me.FormulaBar2.Size = New System.Drawing.Size(690, 27)
        Me.FormulaBar2.TabIndex = 0
        Me.FormulaBar2.TabStop = False
        '
        'WorkbookView2
        '
        Me.WorkbookView2.AllowEditCommands = False
        Me.WorkbookView2.AllowRangeExplorer = False
        Me.WorkbookView2.AllowShapeExplorer = False
        Me.WorkbookView2.AllowWorkbookDesigner = False
        Me.WorkbookView2.AllowWorkbookExplorer = False
        Me.WorkbookView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkbookView2.Location = New System.Drawing.Point(3, 30)
        Me.WorkbookView2.Name = "WorkbookView2"
        Me.WorkbookView2.Size = New System.Drawing.Size(690, 55)
        Me.WorkbookView2.TabIndex = 1
        Me.WorkbookView2.WorkbookSetState = resources.GetString("WorkbookView2.WorkbookSetState")
        '
        'ReportGroupBox
        '
        Me.ReportGroupBox.Controls.Add(Me.ExportGroupBox)
        Me.ReportGroupBox.Controls.Add(Me.GroupBox1)
        Me.ReportGroupBox.Controls.Add(Me.KPIGroupBox)
        Me.ReportGroupBox.Controls.Add(Me.GenReportButton)
        Me.ReportGroupBox.Controls.Add(Me.EndPeriodComboBox)
        Me.ReportGroupBox.Controls.Add(Me.StartPeriodComboBox)
        Me.ReportGroupBox.Controls.Add(Me.GraphsComboBox)
        Me.ReportGroupBox.Controls.Add(Me.TypeComboBox)
        Me.ReportGroupBox.Controls.Add(Me.EndPeriodLabel)
        Me.ReportGroupBox.Controls.Add(Me.StartPeriodLabel)
        Me.ReportGroupBox.Controls.Add(Me.GraphsLabel)
        Me.ReportGroupBox.Controls.Add(Me.TypeLabel)
        Me.ReportGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.ReportGroupBox.Name = "ReportGroupBox"
        Me.ReportGroupBox.Size = New System.Drawing.Size(696, 134)
        Me.ReportGroupBox.TabIndex = 30
        Me.ReportGroupBox.TabStop = False
        '
        'ExportGroupBox
        '
        Me.ExportGroupBox.Controls.Add(Me.ExportButton)
        Me.ExportGroupBox.Controls.Add(Me.ExportCheckedListBox)
        Me.ExportGroupBox.Location = New System.Drawing.Point(533, 13)
        Me.ExportGroupBox.Name = "ExportGroupBox"
        Me.ExportGroupBox.Size = New System.Drawing.Size(149, 79)
        Me.ExportGroupBox.TabIndex = 14
        Me.ExportGroupBox.TabStop = False
        Me.ExportGroupBox.Text = "Export"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(96, 19)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(45, 22)
        Me.ExportButton.TabIndex = 1
        Me.ExportButton.Text = "Export"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'ExportCheckedListBox
        '
        Me.ExportCheckedListBox.FormattingEnabled = True
        Me.ExportCheckedListBox.Location = New System.Drawing.Point(8, 19)
        Me.ExportCheckedListBox.Name = "ExportCheckedListBox"
        Me.ExportCheckedListBox.Size = New System.Drawing.Size(83, 49)
        Me.ExportCheckedListBox.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GraphTypeCheckedListBox)
        Me.GroupBox1.Location = New System.Drawing.Point(378, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 107)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of Graph"
        '
        'GraphTypeCheckedListBox
        '
        Me.GraphTypeCheckedListBox.FormattingEnabled = True
        Me.GraphTypeCheckedListBox.Location = New System.Drawing.Point(8, 19)
        Me.GraphTypeCheckedListBox.Name = "GraphTypeCheckedListBox"
        Me.GraphTypeCheckedListBox.Size = New System.Drawing.Size(132, 79)
        Me.GraphTypeCheckedListBox.TabIndex = 0
        '
        'KPIGroupBox
        '
        Me.KPIGroupBox.Controls.Add(Me.KPICheckedListBox)
        Me.KPIGroupBox.Location = New System.Drawing.Point(223, 14)
        Me.KPIGroupBox.Name = "KPIGroupBox"
        Me.KPIGroupBox.Size = New System.Drawing.Size(149, 107)
        Me.KPIGroupBox.TabIndex = 12
        Me.KPIGroupBox.TabStop = False
        Me.KPIGroupBox.Text = "KPI"
        '
        'KPICheckedListBox
        '
        Me.KPICheckedListBox.FormattingEnabled = True
        Me.KPICheckedListBox.Location = New System.Drawing.Point(8, 19)
        Me.KPICheckedListBox.Name = "KPICheckedListBox"
        Me.KPICheckedListBox.Size = New System.Drawing.Size(132, 79)
        Me.KPICheckedListBox.TabIndex = 10
        '
        'GenReportButton
        '
        Me.GenReportButton.Location = New System.Drawing.Point(533, 98)
        Me.GenReportButton.Name = "GenReportButton"
        Me.GenReportButton.Size = New System.Drawing.Size(105, 22)
        Me.GenReportButton.TabIndex = 11
        Me.GenReportButton.Text = "Generate Report"
        Me.GenReportButton.UseVisualStyleBackColor = True
        '
        'EndPeriodComboBox
        '
        Me.EndPeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndPeriodComboBox.FormattingEnabled = True
        Me.EndPeriodComboBox.Location = New System.Drawing.Point(90, 100)
        Me.EndPeriodComboBox.Name = "EndPeriodComboBox"
        Me.EndPeriodComboBox.Size = New System.Drawing.Size(110, 21)
        Me.EndPeriodComboBox.TabIndex = 7
        '
        'StartPeriodComboBox
        '
        Me.StartPeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartPeriodComboBox.FormattingEnabled = True
        Me.StartPeriodComboBox.Location = New System.Drawing.Point(90, 73)
        Me.StartPeriodComboBox.Name = "StartPeriodComboBox"
        Me.StartPeriodComboBox.Size = New System.Drawing.Size(110, 21)
        Me.StartPeriodComboBox.TabIndex = 6
        '
        'GraphsComboBox
        '
        Me.GraphsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GraphsComboBox.FormattingEnabled = True
        Me.GraphsComboBox.Location = New System.Drawing.Point(90, 46)
        Me.GraphsComboBox.Name = "GraphsComboBox"
        Me.GraphsComboBox.Size = New System.Drawing.Size(110, 21)
        Me.GraphsComboBox.TabIndex = 5
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(90, 19)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Size = New System.Drawing.Size(110, 21)
        Me.TypeComboBox.TabIndex = 4
        '
        'EndPeriodLabel
        '
        Me.EndPeriodLabel.AutoSize = True
        Me.EndPeriodLabel.Location = New System.Drawing.Point(10, 103)
        Me.EndPeriodLabel.Name = "EndPeriodLabel"
        Me.EndPeriodLabel.Size = New System.Drawing.Size(65, 13)
        Me.EndPeriodLabel.TabIndex = 3
        Me.EndPeriodLabel.Text = "End Period :"
        '
        'StartPeriodLabel
        '
        Me.StartPeriodLabel.AutoSize = True
        Me.StartPeriodLabel.Location = New System.Drawing.Point(10, 76)
        Me.StartPeriodLabel.Name = "StartPeriodLabel"
        Me.StartPeriodLabel.Size = New System.Drawing.Size(68, 13)
        Me.StartPeriodLabel.TabIndex = 2
        Me.StartPeriodLabel.Text = "Start Period :"
        '
        'GraphsLabel
        '
        Me.GraphsLabel.AutoSize = True
        Me.GraphsLabel.Location = New System.Drawing.Point(10, 49)
        Me.GraphsLabel.Name = "GraphsLabel"
        Me.GraphsLabel.Size = New System.Drawing.Size(47, 13)
        Me.GraphsLabel.TabIndex = 1
        Me.GraphsLabel.Text = "Graphs :"
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.Location = New System.Drawing.Point(10, 22)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(72, 13)
        Me.TypeLabel.TabIndex = 0
        Me.TypeLabel.Text = "Report Type :"
        '
        'ImportTableLayoutPanel
        '
        Me.ImportTableLayoutPanel.ColumnCount = 1
        Me.ImportTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ImportTableLayoutPanel.Controls.Add(Me.FormulaBar3, 0, 0)
        Me.ImportTableLayoutPanel.Controls.Add(Me.WorkbookView3, 0, 1)
        Me.ImportTableLayoutPanel.Location = New System.Drawing.Point(26, 166)
        Me.ImportTableLayoutPanel.Name = "ImportTableLayoutPanel"
        Me.ImportTableLayoutPanel.RowCount = 2
        Me.ImportTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.ImportTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ImportTableLayoutPanel.Size = New System.Drawing.Size(149, 116)
        Me.ImportTableLayoutPanel.TabIndex = 30
        '
        'FormulaBar3
        '
        Me.FormulaBar3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormulaBar3.Location = New System.Drawing.Point(3, 3)
        Me.FormulaBar3.Name = "FormulaBar3"
        Me.FormulaBar3.Size = New System.Drawing.Size(143, 27)
        Me.FormulaBar3.TabIndex = 0
        Me.FormulaBar3.TabStop = False
        '
        'WorkbookView3
        '
        Me.WorkbookView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkbookView3.Location = New System.Drawing.Point(3, 30)
        Me.WorkbookView3.Name = "WorkbookView3"
        Me.WorkbookView3.Size = New System.Drawing.Size(143, 83)
        Me.WorkbookView3.TabIndex = 1
        Me.WorkbookView3.WorkbookSetState = resources.GetString("WorkbookView3.WorkbookSetState")
        '
        'MainTableLayoutPanel
        '
        Me.MainTableLayoutPanel.ColumnCount = 1
        Me.MainTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainTableLayoutPanel.Controls.Add(Me.FormulaBar1, 0, 0)
        Me.MainTableLayoutPanel.Controls.Add(Me.WorkbookView1, 0, 1)
        Me.MainTableLayoutPanel.Location = New System.Drawing.Point(29, 35)
        Me.MainTableLayoutPanel.Name = "MainTableLayoutPanel"
        Me.MainTableLayoutPanel.RowCount = 2
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.MainTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainTableLayoutPanel.Size = New System.Drawing.Size(146, 115)
        Me.MainTableLayoutPanel.TabIndex = 27
        '
        'FormulaBar1
        '
        Me.FormulaBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormulaBar1.Location = New System.Drawing.Point(3, 3)
        Me.FormulaBar1.Name = "FormulaBar1"
        Me.FormulaBar1.Size = New System.Drawing.Size(140, 27)
        Me.FormulaBar1.TabIndex = 0
        Me.FormulaBar1.TabStop = False
        '
        'WorkbookView1
        '
        Me.WorkbookView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkbookView1.Location = New System.Drawing.Point(3, 30)
        Me.WorkbookView1.Name = "WorkbookView1"
        Me.WorkbookView1.Size = New System.Drawing.Size(140, 82)
        Me.WorkbookView1.TabIndex = 1
        Me.WorkbookView1.WorkbookSetState = resources.GetString("WorkbookView1.WorkbookSetState")
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScrollBar1.Location = New System.Drawing.Point(998, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(18, 185)
        Me.VScrollBar1.TabIndex = 59
        '
        'GraphPanel
        '
        Me.GraphPanel.BackColor = System.Drawing.Color.White
        Me.GraphPanel.Controls.Add(Me.Chart6)
        Me.GraphPanel.Controls.Add(Me.Chart4)
        Me.GraphPanel.Controls.Add(Me.Chart3)
        Me.GraphPanel.Controls.Add(Me.Chart2)
        Me.GraphPanel.Controls.Add(Me.Chart5)
        Me.GraphPanel.Controls.Add(Me.GaugeContainer1)
        Me.GraphPanel.Location = New System.Drawing.Point(24, 14)
        Me.GraphPanel.Name = "GraphPanel"
        Me.GraphPanel.Size = New System.Drawing.Size(959, 167)
        Me.GraphPanel.TabIndex = 58
        '
        'Chart6
        '
        Me.Chart6.BackColor = System.Drawing.Color.Azure
        Me.Chart6.BackGradientEndColor = System.Drawing.Color.SkyBlue
        Me.Chart6.BackGradientType = Dundas.Charting.WinControl.GradientType.DiagonalLeft
        Me.Chart6.BorderLineColor = System.Drawing.Color.LightGray
        Me.Chart6.BorderSkin.FrameBackColor = System.Drawing.Color.LightSkyBlue
        Me.Chart6.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.DodgerBlue
        Me.Chart6.BorderSkin.PageColor = System.Drawing.Color.AliceBlue
        ChartArea4.AxisX.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisX.MajorGrid.Enabled = False
        ChartArea4.AxisX.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisX.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dot
        ChartArea4.AxisX.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisX2.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisY.LabelStyle.Format = "P0"
        ChartArea4.AxisY.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisY.MajorGrid.Enabled = False
        ChartArea4.AxisY.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisY.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dot
        ChartArea4.AxisY.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea4.AxisY2.LineColor = System.Drawing.Color.DimGray
        ChartArea4.BackColor = System.Drawing.Color.Transparent
        ChartArea4.BorderColor = System.Drawing.Color.DimGray
        ChartArea4.Name = "Default"
        Me.Chart6.ChartAreas.Add(ChartArea4)
        Legend7.BackColor = System.Drawing.Color.Transparent
        Legend7.BorderColor = System.Drawing.Color.Transparent
        Legend7.Enabled = False
        Legend7.Name = "Default"
        Me.Chart6.Legends.Add(Legend7)
        Me.Chart6.Location = New System.Drawing.Point(617, 41)
        Me.Chart6.Name = "Chart6"
        Me.Chart6.Palette = Dundas.Charting.WinControl.ChartColorPalette.Misty
        Series7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Series7.Name = "Series1"
        Me.Chart6.Series.Add(Series7)
        Me.Chart6.Size = New System.Drawing.Size(142, 113)
        Me.Chart6.TabIndex = 60
        Me.Chart6.Text = "Chart6"
        Title7.Name = "Title1"
        Title7.Text = "Year to Date"
        Me.Chart6.Titles.Add(Title7)
        '
        'Chart4
        '
        Me.Chart4.AntiAliasing = Dundas.Charting.WinControl.AntiAliasing.Graphics
        Me.Chart4.BackColor = System.Drawing.Color.Azure
        Me.Chart4.BackGradientEndColor = System.Drawing.Color.SkyBlue
        Me.Chart4.BackGradientType = Dundas.Charting.WinControl.GradientType.TopBottom
        Me.Chart4.BorderLineColor = System.Drawing.Color.LightGray
        Me.Chart4.BorderLineWidth = 2
        Me.Chart4.BorderSkin.FrameBackColor = System.Drawing.Color.CornflowerBlue
        Me.Chart4.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.DarkBlue
        Me.Chart4.BorderSkin.PageColor = System.Drawing.Color.AliceBlue
        ChartArea2.Area3DStyle.WallWidth = 0
        ChartArea2.AxisX.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea2.AxisY.MajorGrid.Enabled = False
        ChartArea2.AxisY.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea2.BackColor = System.Drawing.Color.Transparent
        ChartArea2.BorderColor = System.Drawing.Color.DimGray
        ChartArea2.Name = "Default"
        Me.Chart4.ChartAreas.Add(ChartArea2)
        Legend5.BackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Legend5.BorderColor = System.Drawing.Color.Black
        Legend5.Enabled = False
        Legend5.FontColor = System.Drawing.Color.White
        Legend5.Name = "Default"
        Legend5.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Legend5.ShadowOffset = 2
        Me.Chart4.Legends.Add(Legend5)
        Me.Chart4.Location = New System.Drawing.Point(457, 41)
        Me.Chart4.Name = "Chart4"
        Me.Chart4.Palette = Dundas.Charting.WinControl.ChartColorPalette.Misty
        Series5.BackGradientEndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(140, Byte), Integer))
        Series5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series5.BorderWidth = 2
        Series5.ChartType = "Spline"
        Series5.CustomAttributes = "DrawingStyle=LightToDark"
        Series5.MarkerSize = 7
        Series5.MarkerStyle = Dundas.Charting.WinControl.MarkerStyle.Circle
        Series5.Name = "Series1"
        Me.Chart4.Series.Add(Series5)
        Me.Chart4.Size = New System.Drawing.Size(142, 87)
        Me.Chart4.TabIndex = 59
        Me.Chart4.Text = "Chart4"
        Title5.Name = "Title1"
        Me.Chart4.Titles.Add(Title5)
        '
        'Chart3
        '
        Me.Chart3.BackColor = System.Drawing.Color.Azure
        Me.Chart3.BackGradientEndColor = System.Drawing.Color.SkyBlue
        Me.Chart3.BackGradientType = Dundas.Charting.WinControl.GradientType.TopBottom
        Me.Chart3.BorderLineColor = System.Drawing.Color.LightGray
        Me.Chart3.BorderSkin.FrameBackColor = System.Drawing.Color.SteelBlue
        Me.Chart3.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.LightBlue
        Me.Chart3.BorderSkin.PageColor = System.Drawing.Color.AliceBlue
        ChartArea3.Area3DStyle.Clustered = True
        ChartArea3.Area3DStyle.Enable3D = True
        ChartArea3.Area3DStyle.Light = Dundas.Charting.WinControl.LightStyle.Realistic
        ChartArea3.Area3DStyle.WallWidth = 0
        ChartArea3.AxisX.LineColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea3.AxisX.MajorGrid.Enabled = False
        ChartArea3.AxisX.MajorGrid.LineColor = System.Drawing.Color.LightSteelBlue
        ChartArea3.AxisX.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dash
        ChartArea3.AxisX.MinorTickMark.Size = 2.0!
        ChartArea3.AxisX2.LineColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea3.AxisY.LineColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea3.AxisY.MajorGrid.Enabled = False
        ChartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightSteelBlue
        ChartArea3.AxisY.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dash
        ChartArea3.AxisY.MinorTickMark.Size = 2.0!
        ChartArea3.AxisY2.LineColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea3.BackColor = System.Drawing.Color.Transparent
        ChartArea3.BorderColor = System.Drawing.Color.DimGray
        ChartArea3.BorderStyle = Dundas.Charting.WinControl.ChartDashStyle.Solid
        ChartArea3.Name = "Default"
        ChartArea3.ShadowOffset = 2
        Me.Chart3.ChartAreas.Add(ChartArea3)
        Legend6.BackColor = System.Drawing.Color.Lavender
        Legend6.BorderColor = System.Drawing.Color.Gray
        Legend6.Enabled = False
        Legend6.Name = "Default"
        Legend6.ShadowOffset = 2
        Me.Chart3.Legends.Add(Legend6)
        Me.Chart3.Location = New System.Drawing.Point(309, 53)
        Me.Chart3.Name = "Chart3"
        Me.Chart3.Palette = Dundas.Charting.WinControl.ChartColorPalette.Misty
        Series6.BackGradientEndColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(220, Byte), Integer))
        Series6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series6.CustomAttributes = "DrawingStyle=Cylinder"
        Series6.Name = "Series1"
        Series6.ShadowOffset = 2
        Me.Chart3.Series.Add(Series6)
        Me.Chart3.Size = New System.Drawing.Size(142, 74)
        Me.Chart3.TabIndex = 58
        Me.Chart3.Text = "Chart3"
        Title6.Name = "Title1"
        Me.Chart3.Titles.Add(Title6)
        '
        'Chart2
        '
        Me.Chart2.AntiAliasing = Dundas.Charting.WinControl.AntiAliasing.Graphics
        Me.Chart2.BackColor = System.Drawing.Color.Azure
        Me.Chart2.BackGradientEndColor = System.Drawing.Color.SkyBlue
        Me.Chart2.BackGradientType = Dundas.Charting.WinControl.GradientType.TopBottom
        Me.Chart2.BorderLineColor = System.Drawing.Color.SlateGray
        Me.Chart2.BorderLineWidth = 2
        Me.Chart2.BorderSkin.FrameBackColor = System.Drawing.Color.CornflowerBlue
        Me.Chart2.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.DarkBlue
        Me.Chart2.BorderSkin.FrameBorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Chart2.BorderSkin.FrameBorderWidth = 2
        Me.Chart2.BorderSkin.PageColor = System.Drawing.Color.AliceBlue
        ChartArea1.Area3DStyle.Light = Dundas.Charting.WinControl.LightStyle.Realistic
        ChartArea1.Area3DStyle.WallWidth = 1
        ChartArea1.AxisX.MajorGrid.Enabled = False
        ChartArea1.AxisX.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MinorTickMark.Size = 2.0!
        ChartArea1.AxisY.MajorGrid.Enabled = False
        ChartArea1.AxisY.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MinorTickMark.Size = 2.0!
        ChartArea1.BackColor = System.Drawing.Color.Transparent
        ChartArea1.BorderColor = System.Drawing.Color.DimGray
        ChartArea1.Name = "Default"
        Me.Chart2.ChartAreas.Add(ChartArea1)
        Legend4.BackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Legend4.BorderColor = System.Drawing.Color.Black
        Legend4.Enabled = False
        Legend4.FontColor = System.Drawing.Color.White
        Legend4.Name = "Default"
        Legend4.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Legend4.ShadowOffset = 2
        Me.Chart2.Legends.Add(Legend4)
        Me.Chart2.Location = New System.Drawing.Point(161, 53)
        Me.Chart2.Name = "Chart2"
        Me.Chart2.Palette = Dundas.Charting.WinControl.ChartColorPalette.Misty
        Series4.BackGradientEndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(140, Byte), Integer))
        Series4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series4.BorderWidth = 2
        Series4.ChartType = "Spline"
        Series4.MarkerSize = 7
        Series4.MarkerStyle = Dundas.Charting.WinControl.MarkerStyle.Circle
        Series4.Name = "Series1"
        Me.Chart2.Series.Add(Series4)
        Me.Chart2.Size = New System.Drawing.Size(142, 75)
        Me.Chart2.TabIndex = 57
        Me.Chart2.Text = "Chart2"
        Title4.Name = "Title1"
        Me.Chart2.Titles.Add(Title4)
        '
        'Chart5
        '
        Me.Chart5.BackColor = System.Drawing.Color.Azure
        Me.Chart5.BackGradientEndColor = System.Drawing.Color.SkyBlue
        Me.Chart5.BackGradientType = Dundas.Charting.WinControl.GradientType.TopBottom
        Me.Chart5.BorderLineColor = System.Drawing.Color.LightGray
        Me.Chart5.BorderSkin.FrameBackColor = System.Drawing.Color.LightSkyBlue
        Me.Chart5.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.DodgerBlue
        Me.Chart5.BorderSkin.FrameBorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Chart5.BorderSkin.FrameBorderWidth = 2
        Me.Chart5.BorderSkin.PageColor = System.Drawing.Color.AliceBlue
        ChartArea5.Area3DStyle.WallWidth = 0
        ChartArea5.AxisX.LabelsAutoFit = False
        ChartArea5.AxisX.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea5.AxisX.LabelStyle.Interval = 0
        ChartArea5.AxisX.LabelStyle.IntervalOffset = 0
        ChartArea5.AxisX.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisX.MajorGrid.Interval = 0
        ChartArea5.AxisX.MajorGrid.IntervalOffset = 0
        ChartArea5.AxisX.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisX.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dot
        ChartArea5.AxisX.MajorTickMark.Interval = 0
        ChartArea5.AxisX.MajorTickMark.IntervalOffset = 0
        ChartArea5.AxisX.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisX.MinorTickMark.Size = 2.0!
        ChartArea5.AxisX2.LabelStyle.Interval = 0
        ChartArea5.AxisX2.LabelStyle.IntervalOffset = 0
        ChartArea5.AxisX2.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisX2.MajorGrid.Interval = 0
        ChartArea5.AxisX2.MajorGrid.IntervalOffset = 0
        ChartArea5.AxisX2.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.MajorTickMark.Interval = 0
        ChartArea5.AxisX2.MajorTickMark.IntervalOffset = 0
        ChartArea5.AxisX2.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisX2.Reverse = True
        ChartArea5.AxisY.LabelsAutoFit = False
        ChartArea5.AxisY.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea5.AxisY.LabelStyle.Format = "P0"
        ChartArea5.AxisY.LabelStyle.Interval = 0
        ChartArea5.AxisY.LabelStyle.IntervalOffset = 0
        ChartArea5.AxisY.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisY.MajorGrid.Interval = 0
        ChartArea5.AxisY.MajorGrid.IntervalOffset = 0
        ChartArea5.AxisY.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisY.MajorGrid.LineStyle = Dundas.Charting.WinControl.ChartDashStyle.Dot
        ChartArea5.AxisY.MajorTickMark.Interval = 0
        ChartArea5.AxisY.MajorTickMark.IntervalOffset = 0
        ChartArea5.AxisY.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisY.MinorTickMark.Size = 2.0!
        ChartArea5.AxisY2.LabelStyle.Interval = 0
        ChartArea5.AxisY2.LabelStyle.IntervalOffset = 0
        ChartArea5.AxisY2.LabelStyle.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY2.LabelStyle.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY2.LineColor = System.Drawing.Color.DimGray
        ChartArea5.AxisY2.MajorGrid.Interval = 0
        ChartArea5.AxisY2.MajorGrid.IntervalOffset = 0
        ChartArea5.AxisY2.MajorGrid.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY2.MajorGrid.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY2.MajorTickMark.Interval = 0
        ChartArea5.AxisY2.MajorTickMark.IntervalOffset = 0
        ChartArea5.AxisY2.MajorTickMark.IntervalOffsetType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.AxisY2.MajorTickMark.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Auto
        ChartArea5.BackColor = System.Drawing.Color.Transparent
        ChartArea5.BorderColor = System.Drawing.Color.DimGray
        ChartArea5.Name = "Default"
        Me.Chart5.ChartAreas.Add(ChartArea5)
        Legend8.BackColor = System.Drawing.Color.Transparent
        Legend8.BorderColor = System.Drawing.Color.Transparent
        Legend8.Enabled = False
        Legend8.Name = "Default"
        Me.Chart5.Legends.Add(Legend8)
        Me.Chart5.Location = New System.Drawing.Point(13, 53)
        Me.Chart5.Name = "Chart5"
        Me.Chart5.Palette = Dundas.Charting.WinControl.ChartColorPalette.Misty
        Series8.BackGradientEndColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(224, Byte), Integer))
        Series8.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Series8.ChartType = "Bar"
        Series8.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series8.Name = "Series1"
        Series8.ShadowOffset = 1
        Me.Chart5.Series.Add(Series8)
        Me.Chart5.Size = New System.Drawing.Size(142, 76)
        Me.Chart5.TabIndex = 54
        Me.Chart5.Text = "Chart5"
        Title8.Name = "Title1"
        Me.Chart5.Titles.Add(Title8)
        '
        'GaugeContainer1
        '
        Me.GaugeContainer1.AutoLayout = False
        Me.GaugeContainer1.BackColor = System.Drawing.SystemColors.Window
        Me.GaugeContainer1.BackFrame.BackColor = System.Drawing.Color.DarkBlue
        Me.GaugeContainer1.BackFrame.BackGradientEndColor = System.Drawing.Color.LightSteelBlue
        Me.GaugeContainer1.BackFrame.BackGradientType = Dundas.Gauges.WinControl.GradientType.TopBottom
        Me.GaugeContainer1.BackFrame.FrameColor = System.Drawing.Color.LightSkyBlue
        Me.GaugeContainer1.BackFrame.FrameShape = Dundas.Gauges.WinControl.BackFrameShape.Rectangular
        Me.GaugeContainer1.BackFrame.FrameStyle = Dundas.Gauges.WinControl.BackFrameStyle.Simple
        Me.GaugeContainer1.BackFrame.FrameWidth = 0.0!
        Me.GaugeContainer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GaugeContainer1.InternalBackgroundPaint = False
        GaugeLabel2.BackColor = System.Drawing.Color.Empty
        GaugeLabel2.BackGradientEndColor = System.Drawing.Color.Empty
        GaugeLabel2.Location.X = 39.0835!
        GaugeLabel2.Location.Y = -9.884894!
        GaugeLabel2.Name = "Circa1Label"
        GaugeLabel2.Parent = ""
        GaugeLabel2.ResizeMode = Dundas.Gauges.WinControl.ResizeMode.AutoFit
        GaugeLabel2.Size.Height = 15.0!
        GaugeLabel2.Size.Width = 75.0!
        GaugeLabel2.Text = ""
        GaugeLabel2.TextColor = System.Drawing.Color.LightSteelBlue
        GaugeLabel1.BackColor = System.Drawing.Color.Empty
        GaugeLabel1.BackGradientEndColor = System.Drawing.Color.Empty
        GaugeLabel1.Location.X = 40.21522!
        GaugeLabel1.Location.Y = -9.031905!
        GaugeLabel1.Name = "Circa2Label"
        GaugeLabel1.Parent = ""
        GaugeLabel1.ResizeMode = Dundas.Gauges.WinControl.ResizeMode.AutoFit
        GaugeLabel1.Size.Height = 15.0!
        GaugeLabel1.Size.Width = 75.0!
        GaugeLabel1.Text = ""
        GaugeLabel1.TextColor = System.Drawing.Color.LightSteelBlue
        Me.GaugeContainer1.Labels.Add(GaugeLabel2)
        Me.GaugeContainer1.Labels.Add(GaugeLabel1)
        LinearGauge1.BackFrame.BackColor = System.Drawing.Color.Transparent
        LinearGauge1.BackFrame.BackGradientType = Dundas.Gauges.WinControl.GradientType.None
        LinearGauge1.BackFrame.BorderColor = System.Drawing.Color.WhiteSmoke
        LinearGauge1.BackFrame.BorderWidth = 1
        LinearGauge1.BackFrame.FrameColor = System.Drawing.Color.Transparent
        LinearGauge1.BackFrame.FrameGradientType = Dundas.Gauges.WinControl.GradientType.None
        LinearGauge1.BackFrame.FrameShape = Dundas.Gauges.WinControl.BackFrameShape.RoundedRectangular
        LinearGauge1.BackFrame.FrameStyle = Dundas.Gauges.WinControl.BackFrameStyle.Edged
        LinearGauge1.BackFrame.FrameWidth = 0.0!
        LinearGauge1.Location.X = 0.0!
        LinearGauge1.Location.Y = 0.0!
        LinearGauge1.Name = "Linear1Name"
        LinearPointer1.FillColor = System.Drawing.Color.Red
        LinearPointer1.Name = "Default"
        LinearPointer1.Placement = Dundas.Gauges.WinControl.Placement.Outside
        LinearPointer1.ThermometerBackColor = System.Drawing.Color.Empty
        LinearPointer1.ThermometerBackGradientEndColor = System.Drawing.Color.Empty
        LinearPointer1.ThermometerStyle = Dundas.Gauges.WinControl.ThermometerStyle.Flask
        LinearPointer1.Type = Dundas.Gauges.WinControl.LinearPointerType.Bar
        LinearPointer1.Width = 19.0!
        LinearGauge1.Pointers.Add(LinearPointer1)
        LinearScale1.FillColor = System.Drawing.Color.Transparent
        LinearScale1.LabelStyle.DistanceFromScale = 0.0!
        LinearScale1.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LinearScale1.LabelStyle.Placement = Dundas.Gauges.WinControl.Placement.Cross
        LinearScale1.LabelStyle.TextColor = System.Drawing.Color.White
        LinearScale1.MajorTickMark.Length = 21.0!
        LinearScale1.MajorTickMark.Width = 16.0!
        LinearScale1.Minimum = 50
        LinearScale1.Name = "Default"
        LinearScale1.Position = 45.0!
        LinearScale1.Width = 32.0!
        LinearGauge1.Scales.Add(LinearScale1)
        LinearGauge1.Size.Height = 100.0!
        LinearGauge1.Size.Width = 100.0!
        Me.GaugeContainer1.LinearGauges.Add(LinearGauge1)
        Me.GaugeContainer1.Location = New System.Drawing.Point(13, 19)
        Me.GaugeContainer1.Name = "GaugeContainer1"
        Me.GaugeContainer1.Size = New System.Drawing.Size(142, 28)
        Me.GaugeContainer1.TabIndex = 53
        InputValue1.Name = "Default"
        Me.GaugeContainer1.Values.Add(InputValue1)
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.InsertToolStripMenuItem, Me.FormatToolStripMenuItem, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip.TabIndex = 6
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.SaveAsExcelToolStripMenuItem, Me.ToolStripSeparator4, Me.BulkDataToolStripMenuItem, Me.ToolStripSeparator14, Me.RestoreScoreCardToolStripMenuItem, Me.ToolStripSeparator7, Me.PageSetupToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(35, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(174, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'SaveAsExcelToolStripMenuItem
        '
        Me.SaveAsExcelToolStripMenuItem.Name = "SaveAsExcelToolStripMenuItem"
        Me.SaveAsExcelToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.SaveAsExcelToolStripMenuItem.Text = "Save As Excel..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(174, 6)
        '
        'BulkDataToolStripMenuItem
        '
        Me.BulkDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportBulkDataToolStripMenuItem, Me.ImportBulkDataToolStripMenuItem})
        Me.BulkDataToolStripMenuItem.Name = "BulkDataToolStripMenuItem"
        Me.BulkDataToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.BulkDataToolStripMenuItem.Text = "Export/Import"
        '
        'ExportBulkDataToolStripMenuItem
        '
        Me.ExportBulkDataToolStripMenuItem.Name = "ExportBulkDataToolStripMenuItem"
        Me.ExportBulkDataToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ExportBulkDataToolStripMenuItem.Text = "Export Data..."
        '
        'ImportBulkDataToolStripMenuItem
        '
        Me.ImportBulkDataToolStripMenuItem.Name = "ImportBulkDataToolStripMenuItem"
        Me.ImportBulkDataToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ImportBulkDataToolStripMenuItem.Text = "Import Data..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(174, 6)
        '
        'RestoreScoreCardToolStripMenuItem
        '
        Me.RestoreScoreCardToolStripMenuItem.Name = "RestoreScoreCardToolStripMenuItem"
        Me.RestoreScoreCardToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.RestoreScoreCardToolStripMenuItem.Text = "Restore ScoreCard..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(174, 6)
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Setup..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.PrintToolStripMenuItem.Text = "&Print..."
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(174, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowHideFormulaBarToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.PasteSpecialToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(37, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'ShowHideFormulaBarToolStripMenuItem
        '
        Me.ShowHideFormulaBarToolStripMenuItem.Name = "ShowHideFormulaBarToolStripMenuItem"
        Me.ShowHideFormulaBarToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ShowHideFormulaBarToolStripMenuItem.Text = "&Formula Bar"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(146, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'PasteSpecialToolStripMenuItem
        '
        Me.PasteSpecialToolStripMenuItem.Name = "PasteSpecialToolStripMenuItem"
        Me.PasteSpecialToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.PasteSpecialToolStripMenuItem.Text = "Paste &Special..."
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataToolStripMenuItem, Me.SetupToolStripMenuItem, Me.ReportToolStripMenuItem, Me.BulkToolStripMenuItem, Me.ResourcesToolStripMenuItem, Me.ShowKPIChartsToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(41, 20)
        Me.ViewMenu.Text = "&View"
        '
        'DataToolStripMenuItem
        '
        Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
        Me.DataToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.DataToolStripMenuItem.Text = "&Data"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SetupToolStripMenuItem.Text = "&Setup"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ReportToolStripMenuItem.Text = "Re&port"
        '
        'BulkToolStripMenuItem
        '
        Me.BulkToolStripMenuItem.Name = "BulkToolStripMenuItem"
        Me.BulkToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.BulkToolStripMenuItem.Text = "&Bulk"
        '
        'ResourcesToolStripMenuItem
        '
        Me.ResourcesToolStripMenuItem.Name = "ResourcesToolStripMenuItem"
        Me.ResourcesToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ResourcesToolStripMenuItem.Text = "&Resources"
        '
        'ShowKPIChartsToolStripMenuItem
        '
        Me.ShowKPIChartsToolStripMenuItem.Name = "ShowKPIChartsToolStripMenuItem"
        Me.ShowKPIChartsToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ShowKPIChartsToolStripMenuItem.Text = "Show &KPI Charts"
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertPageBreakToolStripMenuItem, Me.RemovePageBreakToolStripMenuItem})
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.InsertToolStripMenuItem.Text = "&Insert"
        '
        'InsertPageBreakToolStripMenuItem
        '
        Me.InsertPageBreakToolStripMenuItem.Name = "InsertPageBreakToolStripMenuItem"
        Me.InsertPageBreakToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.InsertPageBreakToolStripMenuItem.Text = "Insert Page Break"
        '
        'RemovePageBreakToolStripMenuItem
        '
        Me.RemovePageBreakToolStripMenuItem.Name = "RemovePageBreakToolStripMenuItem"
        Me.RemovePageBreakToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RemovePageBreakToolStripMenuItem.Text = "Remove Page Break"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontToolStripMenuItem, Me.AlignmentToolStripMenuItem, Me.CellToolStripMenuItem})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.FormatToolStripMenuItem.Text = "F&ormat"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.FontToolStripMenuItem.Text = "&Font"
        '
        'AlignmentToolStripMenuItem
        '
        Me.AlignmentToolStripMenuItem.Name = "AlignmentToolStripMenuItem"
        Me.AlignmentToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.AlignmentToolStripMenuItem.Text = "&Alignment"
        '
        'CellToolStripMenuItem
        '
        Me.CellToolStripMenuItem.Name = "CellToolStripMenuItem"
        Me.CellToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.CellToolStripMenuItem.Text = "&Cell"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProtectionToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(44, 20)
        Me.ToolsMenu.Text = "&Tools"
        '
        'ProtectionToolStripMenuItem
        '
        Me.ProtectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnOffToolStripMenuItem})
        Me.ProtectionToolStripMenuItem.Name = "ProtectionToolStripMenuItem"
        Me.ProtectionToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ProtectionToolStripMenuItem.Text = "Protection"
        '
        'OnOffToolStripMenuItem
        '
        Me.OnOffToolStripMenuItem.Name = "OnOffToolStripMenuItem"
        Me.OnOffToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.OnOffToolStripMenuItem.Text = "OnOff"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TerminologyToolStripMenuItem, Me.HeadingsToolStripMenuItem, Me.FYHDTermToolStripMenuItem, Me.ScoreWeightToolStripMenuItem, Me.ColorScaleToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'TerminologyToolStripMenuItem
        '
        Me.TerminologyToolStripMenuItem.Name = "TerminologyToolStripMenuItem"
        Me.TerminologyToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TerminologyToolStripMenuItem.Text = "Terminology..."
        '
        'HeadingsToolStripMenuItem
        '
        Me.HeadingsToolStripMenuItem.Name = "HeadingsToolStripMenuItem"
        Me.HeadingsToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.HeadingsToolStripMenuItem.Text = "Headings..."
        '
        'FYHDTermToolStripMenuItem
        '
        Me.FYHDTermToolStripMenuItem.Name = "FYHDTermToolStripMenuItem"
        Me.FYHDTermToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FYHDTermToolStripMenuItem.Text = "FY/HD Term..."
        '
        'ScoreWeightToolStripMenuItem
        '
        Me.ScoreWeightToolStripMenuItem.Name = "ScoreWeightToolStripMenuItem"
        Me.ScoreWeightToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ScoreWeightToolStripMenuItem.Text = "Score Weight..."
        '
        'ColorScaleToolStripMenuItem
        '
        Me.ColorScaleToolStripMenuItem.Name = "ColorScaleToolStripMenuItem"
        Me.ColorScaleToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ColorScaleToolStripMenuItem.Text = "Color Scale..."
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.HelpManualToolStripMenuItem, Me.QuickStartTutorialToolStripMenuItem, Me.VideoHelpToolStripMenuItem, Me.ProductRegistrationToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(40, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'HelpManualToolStripMenuItem
        '
        Me.HelpManualToolStripMenuItem.Name = "HelpManualToolStripMenuItem"
        Me.HelpManualToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.HelpManualToolStripMenuItem.Text = "Help Manual"
        '
        'QuickStartTutorialToolStripMenuItem
        '
        Me.QuickStartTutorialToolStripMenuItem.Name = "QuickStartTutorialToolStripMenuItem"
        Me.QuickStartTutorialToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.QuickStartTutorialToolStripMenuItem.Text = "QuickStart Tutorial"
        '
        'VideoHelpToolStripMenuItem
        '
        Me.VideoHelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OverviewToolStripMenuItem, Me.SetupModuleToolStripMenuItem, Me.ReportModuleToolStripMenuItem, Me.BulkModuleToolStripMenuItem})
        Me.VideoHelpToolStripMenuItem.Name = "VideoHelpToolStripMenuItem"
        Me.VideoHelpToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.VideoHelpToolStripMenuItem.Text = "Video Help"
        '
        'OverviewToolStripMenuItem
        '
        Me.OverviewToolStripMenuItem.Name = "OverviewToolStripMenuItem"
        Me.OverviewToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.OverviewToolStripMenuItem.Text = "Overview"
        '
        'SetupModuleToolStripMenuItem
        '
        Me.SetupModuleToolStripMenuItem.Name = "SetupModuleToolStripMenuItem"
        Me.SetupModuleToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.SetupModuleToolStripMenuItem.Text = "Setup Module"
        '
        'ReportModuleToolStripMenuItem
        '
        Me.ReportModuleToolStripMenuItem.Name = "ReportModuleToolStripMenuItem"
        Me.ReportModuleToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ReportModuleToolStripMenuItem.Text = "Report Module"
        '
        'BulkModuleToolStripMenuItem
        '
        Me.BulkModuleToolStripMenuItem.Name = "BulkModuleToolStripMenuItem"
        Me.BulkModuleToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.BulkModuleToolStripMenuItem.Text = "Bulk Module"
        '
        'ProductRegistrationToolStripMenuItem
        '
        Me.ProductRegistrationToolStripMenuItem.Name = "ProductRegistrationToolStripMenuItem"
        Me.ProductRegistrationToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ProductRegistrationToolStripMenuItem.Text = "Product Registration"
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator1, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripSeparator2, Me.DollarToolStripButton, Me.PercentToolStripButton, Me.CommaToolStripButton, Me.ToolStripSeparator8, Me.HelpToolStripButton, Me.ToolStripSeparator10, Me.TrafficFlagsToolStripButton, Me.ToolStripSeparator9, Me.CoachModeToolStripLabel, Me.CoachModeToolStripComboBox})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip.Stretch = True
        Me.ToolStrip.TabIndex = 7
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "Print"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.Text = "Print Preview"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'DollarToolStripButton
        '
        Me.DollarToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DollarToolStripButton.Image = CType(resources.GetObject("DollarToolStripButton.Image"), System.Drawing.Image)
        Me.DollarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DollarToolStripButton.Name = "DollarToolStripButton"
        Me.DollarToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DollarToolStripButton.Text = "$"
        Me.DollarToolStripButton.ToolTipText = "Currency Format"
        '
        'PercentToolStripButton
        '
        Me.PercentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.PercentToolStripButton.Image = CType(resources.GetObject("PercentToolStripButton.Image"), System.Drawing.Image)
        Me.PercentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PercentToolStripButton.Name = "PercentToolStripButton"
        Me.PercentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PercentToolStripButton.Text = "%"
        Me.PercentToolStripButton.ToolTipText = "Percent Format"
        '
        'CommaToolStripButton
        '
        Me.CommaToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CommaToolStripButton.Image = CType(resources.GetObject("CommaToolStripButton.Image"), System.Drawing.Image)
        Me.CommaToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CommaToolStripButton.Name = "CommaToolStripButton"
        Me.CommaToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CommaToolStripButton.Text = ","
        Me.CommaToolStripButton.ToolTipText = "Number Format"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'TrafficFlagsToolStripButton
        '
        Me.TrafficFlagsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TrafficFlagsToolStripButton.Image = CType(resources.GetObject("TrafficFlagsToolStripButton.Image"), System.Drawing.Image)
        Me.TrafficFlagsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TrafficFlagsToolStripButton.Name = "TrafficFlagsToolStripButton"
        Me.TrafficFlagsToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.TrafficFlagsToolStripButton.Text = "Traffic Flags"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'CoachModeToolStripLabel
        '
        Me.CoachModeToolStripLabel.Name = "CoachModeToolStripLabel"
        Me.CoachModeToolStripLabel.Size = New System.Drawing.Size(73, 22)
        Me.CoachModeToolStripLabel.Text = "Coach Mode: "
        '
        'CoachModeToolStripComboBox
        '
        Me.CoachModeToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoachModeToolStripComboBox.Name = "CoachModeToolStripComboBox"
        Me.CoachModeToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataToolStripButton, Me.SetupToolStripButton, Me.ReportToolStripButton, Me.BulkToolStripButton, Me.ResourcesToolStripButton, Me.ToolStripLabel4, Me.ShowKPIChartsToolStripButton, Me.ShowKPIChartsToolStripComboBox, Me.ShowKPIChartsModeToolStripComboBox, Me.BulkDataToolStripComboBox})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 49)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 8
        '
        'DataToolStripButton
        '
        Me.DataToolStripButton.Image = CType(resources.GetObject("DataToolStripButton.Image"), System.Drawing.Image)
        Me.DataToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DataToolStripButton.Name = "DataToolStripButton"
        Me.DataToolStripButton.Size = New System.Drawing.Size(50, 22)
        Me.DataToolStripButton.Text = "Data"
        Me.DataToolStripButton.ToolTipText = "Data"
        '
        'SetupToolStripButton
        '
        Me.SetupToolStripButton.Image = CType(resources.GetObject("SetupToolStripButton.Image"), System.Drawing.Image)
        Me.SetupToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetupToolStripButton.Name = "SetupToolStripButton"
        Me.SetupToolStripButton.Size = New System.Drawing.Size(55, 22)
        Me.SetupToolStripButton.Text = "Setup"
        '
        'ReportToolStripButton
        '
        Me.ReportToolStripButton.Image = CType(resources.GetObject("ReportToolStripButton.Image"), System.Drawing.Image)
        Me.ReportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReportToolStripButton.Name = "ReportToolStripButton"
        Me.ReportToolStripButton.Size = New System.Drawing.Size(60, 22)
        Me.ReportToolStripButton.Text = "Report"
        '
        'BulkToolStripButton
        '
        Me.BulkToolStripButton.Image = CType(resources.GetObject("BulkToolStripButton.Image"), System.Drawing.Image)
        Me.BulkToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BulkToolStripButton.Name = "BulkToolStripButton"
        Me.BulkToolStripButton.Size = New System.Drawing.Size(46, 22)
        Me.BulkToolStripButton.Text = "Bulk"
        '
        'ResourcesToolStripButton
        '
        Me.ResourcesToolStripButton.Image = CType(resources.GetObject("ResourcesToolStripButton.Image"), System.Drawing.Image)
        Me.ResourcesToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ResourcesToolStripButton.Name = "ResourcesToolStripButton"
        Me.ResourcesToolStripButton.Size = New System.Drawing.Size(77, 22)
        Me.ResourcesToolStripButton.Text = "Resources"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(388, 22)
        Me.ToolStripLabel4.Text = "                                                                                                                               "
        '
        'ShowKPIChartsToolStripButton
        '
        Me.ShowKPIChartsToolStripButton.AutoSize = False
        Me.ShowKPIChartsToolStripButton.Image = CType(resources.GetObject("ShowKPIChartsToolStripButton.Image"), System.Drawing.Image)
        Me.ShowKPIChartsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowKPIChartsToolStripButton.Name = "ShowKPIChartsToolStripButton"
        Me.ShowKPIChartsToolStripButton.Size = New System.Drawing.Size(107, 22)
        Me.ShowKPIChartsToolStripButton.Text = "Show KPI Charts"
        '
        'ShowKPIChartsToolStripComboBox
        '
        Me.ShowKPIChartsToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShowKPIChartsToolStripComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ShowKPIChartsToolStripComboBox.Name = "ShowKPIChartsToolStripComboBox"
        Me.ShowKPIChartsToolStripComboBox.Size = New System.Drawing.Size(90, 25)
        '
        'ShowKPIChartsModeToolStripComboBox
        '
        Me.ShowKPIChartsModeToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShowKPIChartsModeToolStripComboBox.Name = "ShowKPIChartsModeToolStripComboBox"
        Me.ShowKPIChartsModeToolStripComboBox.Size = New System.Drawing.Size(110, 25)
        '
        'BulkDataToolStripComboBox
        '
        Me.BulkDataToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BulkDataToolStripComboBox.Name = "BulkDataToolStripComboBox"
        Me.BulkDataToolStripComboBox.Size = New System.Drawing.Size(140, 21)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ReportContextMenuStrip
        '
        Me.ReportContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertPageBreakToolStripMenuItem1, Me.RemovePageBreakToolStripMenuItem1})
        Me.ReportContextMenuStrip.Name = "ReportContextMenuStrip"
        Me.ReportContextMenuStrip.Size = New System.Drawing.Size(171, 48)
        '
        'InsertPageBreakToolStripMenuItem1
        '
        Me.InsertPageBreakToolStripMenuItem1.Name = "InsertPageBreakToolStripMenuItem1"
        Me.InsertPageBreakToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.InsertPageBreakToolStripMenuItem1.Text = "Insert Page Break"
        '
        'RemovePageBreakToolStripMenuItem1
        '
        Me.RemovePageBreakToolStripMenuItem1.Name = "RemovePageBreakToolStripMenuItem1"
        Me.RemovePageBreakToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.RemovePageBreakToolStripMenuItem1.Text = "Remove Page Break"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 741)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.OutlookbarPanel.ResumeLayout(False)
        Me.OutlookbarPanel.PerformLayout()
        CType(Me.TabbedGroups1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ShowAllGrphsToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ShowAllGrphsToolStripContainer.ResumeLayout(False)
        Me.ShowAllGrphsToolStripContainer.PerformLayout()
        Me.ReportTableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ReportGroupBox.ResumeLayout(False)
        Me.ReportGroupBox.PerformLayout()
        Me.ExportGroupBox.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.KPIGroupBox.ResumeLayout(False)
        Me.ImportTableLayoutPanel.ResumeLayout(False)
        Me.MainTableLayoutPanel.ResumeLayout(False)
        Me.GraphPanel.ResumeLayout(False)
        CType(Me.Chart6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GaugeContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ReportContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
