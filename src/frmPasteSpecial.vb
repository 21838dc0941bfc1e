Imports SpreadsheetGear
Public Class frmPasteSpecial

    ''' <summary>
    ''' The paste settings are written by the control handlers below as soon as the user changes a
    ''' control, not here, so this handler only records the result for the caller of the dialog.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel does not restore anything: any paste type, operation or checkbox choice the user
    ''' changed before cancelling has already been written to the shared settings.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPasteSpecial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Paste Special"

        PasteTabPage.Selected = True

        ' Checking this button raises its CheckedChanged handler, so opening the dialog always
        ' sets PasteType back to All.
        AllRadioButton.Checked = True

        ' The item texts must match the Case strings in OperationComboBox_SelectedIndexChanged
        ' character for character, including the spelling of Substract, or that choice will not
        ' map to an operation.
        With OperationComboBox
            .Items.Add("None")
            .Items.Add("Add")
            .Items.Add("Substract")
            .Items.Add("Multiply")
            .Items.Add("Divide")
        End With

        ' Selecting index 0 raises SelectedIndexChanged, which resets Operation to None on every
        ' load.
        OperationComboBox.SelectedIndex = 0

        ' Both boxes are already unchecked by the designer, so these assignments change nothing
        ' and raise no CheckedChanged event; SkipBlankCells and TransposeCells are therefore set
        ' back to match them here.
        SkipBlankCellsCheckBox.Checked = False
        TransposeCellsCheckBox.Checked = False
        SkipBlankCells = False
        TransposeCells = False

    End Sub

    Private Sub AllRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllRadioButton.CheckedChanged
        ' CheckedChanged fires both for the button being cleared and for the one being checked.
        ' This guard, repeated in each radio handler, lets only the newly checked button write
        ' PasteType.
        If AllRadioButton.Checked Then
            PasteType = PasteType.All
        End If
    End Sub

    Private Sub AllExceptBordersRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllExceptBordersRadioButton.CheckedChanged
        If AllExceptBordersRadioButton.Checked Then
            PasteType = PasteType.AllExceptBorders
        End If
    End Sub

    Private Sub ValuesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValuesRadioButton.CheckedChanged
        If ValuesRadioButton.Checked Then
            PasteType = PasteType.Values
        End If
    End Sub

    Private Sub ValuesAndNumberFormatsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValuesAndNumberFormatsRadioButton.CheckedChanged
        If ValuesAndNumberFormatsRadioButton.Checked Then
            PasteType = PasteType.ValuesAndNumberFormats
        End If
    End Sub

    Private Sub FormulasRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormulasRadioButton.CheckedChanged
        If FormulasRadioButton.Checked Then
            PasteType = PasteType.Formulas
        End If
    End Sub

    Private Sub FormulasAndNumberFormatsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormulasAndNumberFormatsRadioButton.CheckedChanged
        If FormulasAndNumberFormatsRadioButton.Checked Then
            PasteType = PasteType.FormulasAndNumberFormats
        End If
    End Sub

    Private Sub FormatsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatsRadioButton.CheckedChanged
        If FormatsRadioButton.Checked Then
            PasteType = PasteType.Formats
        End If
    End Sub

    Private Sub ColumnWidthsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnWidthsRadioButton.CheckedChanged
        If ColumnWidthsRadioButton.Checked Then
            PasteType = PasteType.ColumnWidths
        End If
    End Sub

    Private Sub CommentsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommentsRadioButton.CheckedChanged
        If CommentsRadioButton.Checked Then
            PasteType = PasteType.Comments
        End If
    End Sub

    Private Sub ValidationRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidationRadioButton.CheckedChanged
        If ValidationRadioButton.Checked Then
            PasteType = PasteType.Validation
        End If
    End Sub

    Private Sub OperationComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperationComboBox.SelectedIndexChanged
        ' SelectedItem is compared as text. An item with no matching Case leaves Operation at its
        ' previous value rather than falling back to None.
        Select Case OperationComboBox.SelectedItem
            Case "None"
                Operation = PasteOperation.None
            Case "Add"
                Operation = PasteOperation.Add
            Case "Substract"
                Operation = PasteOperation.Subtract
            Case "Multiply"
                Operation = PasteOperation.Multiply
            Case "Divide"
                Operation = PasteOperation.Divide
        End Select
    End Sub

    Private Sub SkipBlankCellsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkipBlankCellsCheckBox.CheckedChanged
        ' Assigning Checked directly copies both states, so unchecking the box writes False as
        ' well as checking it writing True.
        SkipBlankCells = SkipBlankCellsCheckBox.Checked
    End Sub

    Private Sub TransposeCellsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransposeCellsCheckBox.CheckedChanged
        TransposeCells = TransposeCellsCheckBox.Checked
    End Sub
End Class
