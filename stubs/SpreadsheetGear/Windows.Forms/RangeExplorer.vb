' Stand-in for SpreadsheetGear (SpreadsheetGear.Windows.Forms.RangeExplorer): the Format dialog. It shows the font,
' alignment, border, fill and protection of the selection of the view that handed out the workbook set, and on OK
' applies what the user changed to that range.
Namespace SpreadsheetGear.Windows.Forms

    Public Class RangeExplorer
        Inherits Form

        Private ReadOnly _range As IRange
        Private ReadOnly _grid As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        Private ReadOnly _apply As New List(Of Action)

        Public Sub New(workbookSet As IWorkbookSet, categories As RangeExplorerCategoryFlags)
            Dim v = CType(workbookSet, WorkbookSet).View
            If v IsNot Nothing Then _range = v.RangeSelection
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            AutoSize = True : AutoSizeMode = AutoSizeMode.GrowAndShrink
            Controls.Add(_grid)
            ' Only font size, bold and colour, horizontal alignment, the line styles of the four
            ' edges, fill colour and Locked are offered here, whereas SpreadsheetGear's
            ' RangeExplorer also edits number formats and more font, alignment and border
            ' settings.
            If _range IsNot Nothing Then
                Dim r = _range
                If (categories And RangeExplorerCategoryFlags.Font) <> 0 Then
                    Dim size As New NumericUpDown With {.Minimum = 1, .Maximum = 409, .DecimalPlaces = 1, .Value = CDec(r.Font.Size)}
                    AddRow("Size", size, Sub() r.Font.Size = size.Value, Function() r.Font.Size <> size.Value)
                    Dim bold As New CheckBox With {.Text = "Bold", .Checked = r.Font.Bold}
                    AddRow("Style", bold, Sub() r.Font.Bold = bold.Checked, Function() bold.Checked <> r.Font.Bold)
                    ColourRow("Colour", r.Font.Color, Sub(c) r.Font.Color = c)
                End If
                If (categories And RangeExplorerCategoryFlags.Alignment) <> 0 Then
                    Dim al = Choice(GetType(HAlign), r.HorizontalAlignment)
                    AddRow("Horizontal", al, Sub() r.HorizontalAlignment = CType(al.SelectedIndex, HAlign), Function() al.SelectedIndex <> r.HorizontalAlignment)
                End If
                If (categories And RangeExplorerCategoryFlags.Border) <> 0 Then
                    For Each ix In {BordersIndex.EdgeTop, BordersIndex.EdgeBottom, BordersIndex.EdgeLeft, BordersIndex.EdgeRight}
                        Dim i = ix, ls = Choice(GetType(LineStyle), r.Borders(i).LineStyle)
                        AddRow(ix.ToString().Substring(4) & " border", ls, Sub() r.Borders(i).LineStyle = CType(ls.SelectedIndex, LineStyle),
                               Function() ls.SelectedIndex <> r.Borders(i).LineStyle)
                    Next
                End If
                If (categories And RangeExplorerCategoryFlags.Interior) <> 0 Then
                    ColourRow("Fill", r.Interior.Color, Sub(c) r.Interior.Color = c)
                End If
                If (categories And RangeExplorerCategoryFlags.Protection) <> 0 Then
                    Dim lk As New CheckBox With {.Text = "Locked", .Checked = r.Locked}
                    AddRow("Protection", lk, Sub() r.Locked = lk.Checked, Function() lk.Checked <> r.Locked)
                End If
            End If
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttons As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Anchor = AnchorStyles.Right}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            _grid.Controls.Add(buttons)
            _grid.SetColumnSpan(buttons, 2)
            AcceptButton = ok : CancelButton = cancel
        End Sub

        Private Shared Function Choice(t As Type, value As Integer) As ComboBox
            Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 160}
            cb.Items.AddRange([Enum].GetNames(t))
            cb.SelectedIndex = Math.Max(0, Math.Min(value, cb.Items.Count - 1))
            Return cb
        End Function

        ''' <summary>A labelled control; on OK, apply runs when changed() says the user changed it.</summary>
        Private Sub AddRow(caption As String, c As Control, apply As Action, changed As Func(Of Boolean))
            _grid.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
            _grid.Controls.Add(c)
            _apply.Add(Sub()
                           If changed() Then apply()
                       End Sub)
        End Sub

        ''' <summary>A colour button (ColorDialog); "None" while the range has no colour.</summary>
        Private Sub ColourRow(caption As String, value As Color, apply As Action(Of Color))
            Dim b As New Button With {.Width = 80, .FlatStyle = FlatStyle.Flat, .BackColor = If(value.IsEmpty, SystemColors.Control, value),
                                      .Text = If(value.IsEmpty, "None", "")}
            Dim picked = False
            AddHandler b.Click, Sub()
                                    Using d As New ColorDialog With {.Color = b.BackColor}
                                        If d.ShowDialog(Me) = DialogResult.OK Then b.BackColor = d.Color : b.Text = "" : picked = True
                                    End Using
                                End Sub
            AddRow(caption, b, Sub() apply(b.BackColor), Function() picked)
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If DialogResult = DialogResult.OK Then
                For Each a In _apply
                    a()
                Next
            End If
        End Sub
    End Class

End Namespace
