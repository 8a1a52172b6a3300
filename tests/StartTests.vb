''' <summary>
''' Checks, on a new FrmMain, that start-up builds the tables at their sizes, makes Dgv_Oil_Time1
''' the shown ShowDgv as Initialise chose, and applies the fonts and docking.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartBuildsEveryTable()
        ' A new FrmMain, whatever the tests before have chosen.
        My.MyProject.Forms.FrmMain = Nothing
        Dim f = Start()
        Assert.Equal(31, f.Dgv_Oil_Time1.ColumnCount)
        Assert.Equal(14, f.Dgv_Oil_Time1.RowCount)
        Assert.Equal(9, f.Dgv_Option.ColumnCount)
        Assert.Equal(4, f.Dgv_Option.RowCount)
        Assert.Same(f.Dgv_Oil_Time1, ShowDgv)
        Assert.True(f.Dgv_Oil_Time1.Visible)
        Assert.True(f.GroupBoxAFR.Font.Bold)
        Assert.Equal(DockStyle.Top, f.tspMain.Dock)
        Assert.Equal(DockStyle.None, f.tspFunction.Dock)
    End Sub

End Class
