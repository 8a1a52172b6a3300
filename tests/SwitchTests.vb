''' <summary>
''' Drives FrmMain through PerformClick on its function, bank, add and subtract, and AFR window
''' buttons. It then checks which tables are visible, ShowDgv, the import toggles, the check marks
''' and the cell values. All tests share the form from Start, so a choice made in one test carries
''' into the next. Cells that a test writes are set back to 0.
''' </summary>
Public Class SwitchTests

    <Fact>
    Public Sub FunctionAndBankButtonsShowTheirTableAlone()
        Dim f = Start()
        f.tspBtnIgnTime4.PerformClick()
        f.TspNo2.PerformClick()
        For Each s In {"Dgv_Oil_Time", "Dgv_Oil_Angle", "Dgv_Ign_Angle", "Dgv_Ign_Time", "Dgv_AF_Dat", "Dgv_Ect_Motor"}
            For i = 1 To 4
                ' Controls.Find searches nested containers, so each table is found wherever it
                ' sits.
                Dim g = f.Controls.Find(s & i, True)(0)
                Assert.Equal(g Is f.Dgv_Ign_Time2, g.Visible)
            Next
        Next
        Assert.Same(f.Dgv_Ign_Time2, ShowDgv)
        ' Available reads the item's own setting, whereas Visible also depends on its strip being
        ' shown.
        Assert.True(ImpIgnTime(2).Available)
        Assert.False(ImpInjTime(2).Available)
        Assert.True(f.tspBtnIgnTime4.Checked AndAlso f.TspNo2.Checked)
        Assert.False(f.tspBtnOilTime1.Checked OrElse f.TspNo1.Checked)
    End Sub

    <Fact>
    Public Sub AfrAndIdleLimitShowTheirStripAndGroupsOnlyWhileChosen()
        Dim f = Start()
        f.TspNo3.PerformClick()
        f.tspBtnAfr5.PerformClick()
        Assert.True(f.tspAFR_Tab.Visible)
        Assert.False(f.grpIdleLimit.Visible)

        ' Bank 3 carries over from the earlier click. Idle limit shows this bank's two tables,
        ' with the ECT one as ShowDgv.
        f.tspBtnIdleLimit6.PerformClick()
        Assert.False(f.tspAFR_Tab.Visible)
        Assert.True(f.grpEctMotor.Visible AndAlso f.grpIdleLimit.Visible)
        Assert.Same(f.Dgv_Ect_Motor3, ShowDgv)
        Assert.True(f.Dgv_Idle_Limit3.Visible AndAlso f.Dgv_Ect_Motor3.Visible)
        Assert.False(f.Dgv_Idle_Limit1.Visible)
        ' Toggles of banks other than the chosen 3 are available too.
        Assert.True(ImpIdleLimit(1).Available AndAlso ImpEctMotor(4).Available)

        f.tspBtnOilAngle2.PerformClick()
        Assert.False(f.grpEctMotor.Visible OrElse f.grpIdleLimit.Visible)
        Assert.Same(f.Dgv_Oil_Angle3, ShowDgv)
    End Sub

    <Fact>
    Public Sub AddAndSubtractChangeTheSelectedDataCells()
        Dim f = Start()
        f.TspNo1.PerformClick()
        f.tspBtnOilTime1.PerformClick()
        Dim g = f.Dgv_Oil_Time1
        g.ClearSelection()
        g(0, 2).Selected = True
        g(3, 2).Selected = True
        f.txtInput.Text = "5"
        ' Each tuple is unit, add or subtract, and expected value. Unit 0 moves 20 by 5, giving 25
        ' or 15. Unit 1 moves it by 5 percent of 20, giving 21 or 19.
        For Each c In {(0, True, 25.0F), (1, True, 21.0F), (0, False, 15.0F), (1, False, 19.0F)}
            g(3, 2).Value = 20
            f.cboUnit.SelectedIndex = c.Item1
            If c.Item2 Then f.tspBtnAdd.PerformClick() Else f.tspBtnSub.PerformClick()
            Assert.Equal(c.Item3, CSng(g(3, 2).Value))
        Next
        ' Selected column 0 keeps its 3, and unselected column 4 stays 0.
        Assert.Equal(3, CInt(g(0, 2).Value))
        Assert.Equal(0, CInt(g(4, 2).Value))

        ' 5a is not a number, so add leaves the 19 from the last pass.
        f.txtInput.Text = "5a"
        f.tspBtnAdd.PerformClick()
        Assert.Equal(19.0F, CSng(g(3, 2).Value))
        g(3, 2).Value = 0
    End Sub

    <Fact>
    Public Sub IgnitionAngleTableIsColouredByValue()
        Dim f = Start()
        f.Dgv_Ign_Angle1(5, 5).Value = 30
        f.tspBtnIgnAngle3.PerformClick()
        ' The cell holding 30 gets a colour that differs from an untouched cell.
        Assert.NotEqual(f.Dgv_Ign_Angle1(1, 1).Style.BackColor, f.Dgv_Ign_Angle1(5, 5).Style.BackColor)
        f.Dgv_Ign_Angle1(5, 5).Value = 0
    End Sub

    <Fact>
    Public Sub AfrWindowsOpenWithTheirTableAndHideOnClose()
        Dim f = Start()
        f.tspBtnAfr5.PerformClick()
        f.tspBtnAfrRecord.PerformClick()
        f.tspBtnAfrPoor.PerformClick()
        For Each w As Form In {My.MyProject.Forms.frmAfrRecord, My.MyProject.Forms.frmAfrPoor}
            Assert.True(w.Visible)
            Dim g = CType(w.Controls(0), DataGridView)
            Assert.Equal(31, g.ColumnCount)
            Assert.Equal(14, g.RowCount)
            ' The grid sits below the window's strip named Tsp.
            Assert.True(g.Top >= w.Controls("Tsp").Bottom)
            w.Close()
            ' Closing is cancelled, so the window is hidden, not disposed, and can be shown again.
            Assert.False(w.Visible OrElse w.IsDisposed)
        Next
    End Sub

End Class
