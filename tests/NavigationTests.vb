Public Class NavigationTests

    <Fact>
    Public Sub ScorecardChoiceOffersNewAndLoadsIt()
        Dim main As frmMain = OpenNewScorecard()
        Assert.Equal("ScorecardCurrent", main.WorkbookView1.ActiveWorksheet.Name)
        Assert.True(main.Visible)
        Assert.False(Application.OpenForms.OfType(Of NavScreen).Single().Visible)
        CloseProgram(main)
        Assert.Empty(Application.OpenForms.OfType(Of NavScreen))
    End Sub
End Class
