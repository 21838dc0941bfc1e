<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The form's controls are Friend WithEvents fields, so any method in this class with a Handles
    ''' clause naming one of them is wired to that control's events, and the wiring follows the
    ''' field if a new control is assigned to it. Friend access lets other code in the same assembly
    ''' reach these controls directly.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideFormulaBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteSpecialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProtectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickStartTutorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VideoHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupModuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportModuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BulkModuleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RemovePageBreakToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only on controls whose ContextMenuStrip property points to it.
    ''' </summary>
    Friend WithEvents ReportContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertPageBreakToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemovePageBreakToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip

    ''' <summary>
    ''' SpreadsheetGear IWorkbook and IWorksheet are interfaces into an in-memory workbook, so these
    ''' fields refer to live objects rather than holding copies of cell data.
    ''' </summary>
    Private workbook As SpreadsheetGear.IWorkbook
    Private workbook2 As SpreadsheetGear.IWorkbook
    Private WorkSheet As SpreadsheetGear.IWorksheet
    Private WorkSheet2 As SpreadsheetGear.IWorksheet
    ''' <summary>
    ''' IWorkbookWindowInfo and IWorksheetWindowInfo carry a workbook's and a worksheet's display
    ''' settings, such as scroll position, separately from the cell data.
    ''' </summary>
    Private WBWindowInfo As SpreadsheetGear.IWorkbookWindowInfo
    Private WindowInfo As SpreadsheetGear.IWorksheetWindowInfo
    Private WindowInfo2 As SpreadsheetGear.IWorksheetWindowInfo
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, stores items as Object, and throws
    ''' ArgumentException when Add is given a key that is already present; its keys ignore case.
    ''' </summary>
    Private ChartCol As Collection
    Private GaugeConCol As Collection
    Private MaxRange As String
    Private addrowODD As Integer
    Private AddRowEven As Integer
    Private NumberofCharts As Integer
    Private rowpos As Integer
    Private KPIID As Integer
    ''' <summary>
    ''' The KPI number of each name in the report's KPI list after "Select All", in list order.
    ''' </summary>
    Private KPINumbers As New List(Of Integer)
    Private reporttype As Integer
    Private Formatstring As String
    Private RowCount As Integer
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 when nothing is selected, so a stored copy can hold -1 and
    ''' needs a check before it is used as an index.
    ''' </summary>
    Private SelectedIndexOfStartPeriod As Integer
    Private SelectedIndexOfEndPeriod As Integer
    Private EndRowOfReport As Integer
    Private EndColOfReport As Integer
    Private EndRowOfKPIChart As Integer
    Private EndColOfKPIChart As Integer
    ''' <summary>
    ''' These Boolean fields start as False when the form is constructed and stay so until code sets
    ''' them.
    ''' </summary>
    Private IsCellClicked As Boolean
    Private theRow As Integer
    Private theCol As Integer
    Private Cellvalue As String
    Private IsDataChanged As Boolean
    Private IsTextChanged As Boolean
    Private IsSetupTextChanged As Boolean
    Private IsHistoricalDataChanged As Boolean
    Private IsStartPeriodComboBoxLoaded As Boolean
    Private IsEndPeriodComboBoxLoaded As Boolean
    ''' <summary>
    ''' MemoryStream keeps its bytes in managed memory, and Position must be set back to 0 before a
    ''' stream that was just written is read from the start.
    ''' </summary>
    Private MemStream5_ADD As System.IO.MemoryStream
    Private MemStream2_ADD As System.IO.MemoryStream
    Private MemStream3_ADD As System.IO.MemoryStream
    Private MemStream4_ADD As System.IO.MemoryStream
    Private MemStream6_ADD As System.IO.MemoryStream
    Private MemStreamG1_ADD As System.IO.MemoryStream
    ''' <summary>
    ''' Width and height pairs follow the same chart suffixes as the streams above, one pair per
    ''' chart and one for the gauge container; the ADD and DRAW sets are separate fields, so
    ''' changing one set leaves the other unchanged.
    ''' </summary>
    Private Chart5_ADD_Width As Integer
    Private Chart5_ADD_Height As Integer
    Private Chart2_ADD_Width As Integer
    Private Chart2_ADD_Height As Integer
    Private Chart3_ADD_Width As Integer
    Private Chart3_ADD_Height As Integer
    Private Chart4_ADD_Width As Integer
    Private Chart4_ADD_Height As Integer
    Private Chart6_ADD_Width As Integer
    Private Chart6_ADD_Height As Integer
    Private GaugeContainer1_ADD_Width As Integer
    Private GaugeContainer1_ADD_Height As Integer
    Private Chart5_DRAW_Width As Integer
    Private Chart5_DRAW_Height As Integer
    Private Chart2_DRAW_Width As Integer
    Private Chart2_DRAW_Height As Integer
    Private Chart3_DRAW_Width As Integer
    Private Chart3_DRAW_Height As Integer
    Private Chart4_DRAW_Width As Integer
    Private Chart4_DRAW_Height As Integer
    Private Chart6_DRAW_Width As Integer
    Private Chart6_DRAW_Height As Integer
    Private GaugeContainer1_DRAW_Width As Integer
    Private GaugeContainer1_DRAW_Height As Integer
    ''' <summary>
    ''' SpreadsheetGear IShape objects belong to a worksheet's shape collection; one field per chart
    ''' and one for the gauge container, numbered like the controls.
    ''' </summary>
    Private shape5 As SpreadsheetGear.Shapes.IShape
    Private shape2 As SpreadsheetGear.Shapes.IShape
    Private shape3 As SpreadsheetGear.Shapes.IShape
    Private shape4 As SpreadsheetGear.Shapes.IShape
    Private shape6 As SpreadsheetGear.Shapes.IShape
    Private shapeG1 As SpreadsheetGear.Shapes.IShape
    ''' <summary>
    ''' Integer fields default to 0, which is also SpreadsheetGear's index for the first row and
    ''' column, so an unset value here looks the same as the top-left cell if these hold sheet
    ''' positions.
    ''' </summary>
    Private CurrYearComboIdx As Integer
    Private CurrMonthComboIdx As Integer
    Private OldFirRow As Integer
    Private OldFirCol As Integer
    Private RepOldFirRow As Integer
    Private RepOldFirCol As Integer
    Private KPIChartOldFirRow As Integer
    Private KPIChartOldFirCol As Integer
    Private GraphPanelY As Integer
    ''' <summary>
    ''' ArrayList stores Object, so entries need a cast back to their real type when read, and a
    ''' wrong cast fails only at run time.
    ''' </summary>
    Private ShapeArrayList As System.Collections.ArrayList
    Private KPIChartShapeCol As Collection
    Private Decrypted_DataFilePath As String
    Private IsCurDateOutOfFY As Boolean
    ''' <summary>
    ''' DotNetMagic's DockingManager owns the dockable content windows attached to this form.
    ''' </summary>
    Private dockingManager As Crownwood.DotNetMagic.Docking.DockingManager
    Private resourcesContent As Crownwood.DotNetMagic.Docking.Content
    Private bk_ForeColorOfTitleBar As System.Drawing.Color
    Private CurOpenOutlookBar As OutlookBar
    ''' <summary>
    ''' These fields refer to buttons owned by their containers; clearing a field does not remove or
    ''' dispose its button.
    ''' </summary>
    Private NewClickedButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private CurButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private PrevButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private NextButton As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Private DoAutomaticScroll As Boolean
    ''' <summary>
    ''' A form shown with Show is disposed when the user closes it, so a kept reference needs a new
    ''' frmVideo instance before it can be shown again.
    ''' </summary>
    Private VideoForm As frmVideo
    Private SelFilePath As String
    ''' <summary>
    ''' Long is 64-bit, so byte counts above Integer's 2,147,483,647 limit fit without overflow.
    ''' </summary>
    Private BkDirCapacity As Long
    Private BulkDataComboBoxSelIndex As Integer
    ''' <summary>
    ''' Each chart list sits beside X and Y origin lists; entry i in all three belongs together only
    ''' while every add and remove updates all three in the same order.
    ''' </summary>
    Private ArrRepChart As System.Collections.ArrayList
    Private ArrRepChartOrigin_X As System.Collections.ArrayList
    Private ArrRepChartOrigin_Y As System.Collections.ArrayList
    Private ArrKPIChart As System.Collections.ArrayList
    Private ArrKPIChartOrigin_X As System.Collections.ArrayList
    Private ArrKPIChartOrigin_Y As System.Collections.ArrayList
    Private m_pForm As Form
    Private m_StartModule As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class's Dispose runs even if disposing the components
        ' container throws, so the window handle and child controls are still released.
        Try
            ' disposing is True when called through Dispose() and False from the finalizer;
            ' managed components are released only in the first case, and the Nothing check covers
            ' a form whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                ' Only objects added to the components container are released here; controls on
                ' the form are released through the base Dispose, and other fields such as the
                ' MemoryStreams are left to the garbage collector.
                components.Dispose()
            End If
        Finally
            ' The base call comes last so that DotNetMagicForm and Form can release their own
            ' handles and child controls after the components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
