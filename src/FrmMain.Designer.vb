<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMain
    Inherits Form

    Friend WithEvents MenuStrip As New MenuStrip With {.Name = "MenuStrip"}
    Friend WithEvents MenuFile As New ToolStripMenuItem With {.Name = "MenuFile", .Text = "File"}
    Friend WithEvents MenuData As New ToolStripMenuItem With {.Name = "MenuData", .Text = "Data"}
    Friend WithEvents MenuCom As New ToolStripMenuItem With {.Name = "MenuCom", .Text = "Com"}
    Friend WithEvents menuStudyTPS As New ToolStripMenuItem With {.Name = "menuStudyTPS", .Text = "Study TPS"}
    Friend WithEvents menuHelp As New ToolStripMenuItem With {.Name = "menuHelp", .Text = "Help"}
    Friend WithEvents tspMain As New ToolStrip With {.Name = "tspMain"}
    Friend WithEvents tspFunction As New ToolStrip With {.Name = "tspFunction"}
    Friend WithEvents tspNumber As New ToolStrip With {.Name = "tspNumber"}
    Friend WithEvents tspAddSub As New ToolStrip With {.Name = "tspAddSub"}
    Friend WithEvents tspAFR_Tab As New ToolStrip With {.Name = "tspAFR_Tab"}
    Friend WithEvents tspBtnOilTime1 As New ToolStripButton With {.Name = "tspBtnOilTime1", .Text = "Inj Time"}
    Friend WithEvents tspBtnOilAngle2 As New ToolStripButton With {.Name = "tspBtnOilAngle2", .Text = "Inj Angle"}
    Friend WithEvents tspBtnIgnAngle3 As New ToolStripButton With {.Name = "tspBtnIgnAngle3", .Text = "Ign Angle"}
    Friend WithEvents tspBtnIgnTime4 As New ToolStripButton With {.Name = "tspBtnIgnTime4", .Text = "Ign Time"}
    Friend WithEvents tspBtnAfr5 As New ToolStripButton With {.Name = "tspBtnAfr5", .Text = "AFR"}
    Friend WithEvents tspBtnIdleLimit6 As New ToolStripButton With {.Name = "tspBtnIdleLimit6", .Text = "Idle Limit"}
    Friend WithEvents TspNo1 As New ToolStripButton With {.Name = "TspNo1", .Text = "1"}
    Friend WithEvents TspNo2 As New ToolStripButton With {.Name = "TspNo2", .Text = "2"}
    Friend WithEvents TspNo3 As New ToolStripButton With {.Name = "TspNo3", .Text = "3"}
    Friend WithEvents TspNo4 As New ToolStripButton With {.Name = "TspNo4", .Text = "4"}
    Friend WithEvents txtInput As New ToolStripTextBox With {.Name = "txtInput"}
    Friend WithEvents cboUnit As New ToolStripComboBox With {.Name = "cboUnit"}
    Friend WithEvents tspBtnAdd As New ToolStripButton With {.Name = "tspBtnAdd", .Text = "+"}
    Friend WithEvents tspBtnSub As New ToolStripButton With {.Name = "tspBtnSub", .Text = "-"}
    Friend WithEvents tspBtnAfrRecord As New ToolStripButton With {.Name = "tspBtnAfrRecord", .Text = "AFR Record"}
    Friend WithEvents tspBtnAfrPoor As New ToolStripButton With {.Name = "tspBtnAfrPoor", .Text = "AFR Poor"}
    Friend WithEvents pnlDgv As New Panel With {.Name = "pnlDgv"}
    Friend WithEvents PicRT As New PictureBox With {.Name = "PicRT"}
    Friend WithEvents Dgv_Oil_Time1 As New DataGridView With {.Name = "Dgv_Oil_Time1"}
    Friend WithEvents Dgv_Oil_Time2 As New DataGridView With {.Name = "Dgv_Oil_Time2"}
    Friend WithEvents Dgv_Oil_Time3 As New DataGridView With {.Name = "Dgv_Oil_Time3"}
    Friend WithEvents Dgv_Oil_Time4 As New DataGridView With {.Name = "Dgv_Oil_Time4"}
    Friend WithEvents Dgv_Oil_Angle1 As New DataGridView With {.Name = "Dgv_Oil_Angle1"}
    Friend WithEvents Dgv_Oil_Angle2 As New DataGridView With {.Name = "Dgv_Oil_Angle2"}
    Friend WithEvents Dgv_Oil_Angle3 As New DataGridView With {.Name = "Dgv_Oil_Angle3"}
    Friend WithEvents Dgv_Oil_Angle4 As New DataGridView With {.Name = "Dgv_Oil_Angle4"}
    Friend WithEvents Dgv_Ign_Angle1 As New DataGridView With {.Name = "Dgv_Ign_Angle1"}
    Friend WithEvents Dgv_Ign_Angle2 As New DataGridView With {.Name = "Dgv_Ign_Angle2"}
    Friend WithEvents Dgv_Ign_Angle3 As New DataGridView With {.Name = "Dgv_Ign_Angle3"}
    Friend WithEvents Dgv_Ign_Angle4 As New DataGridView With {.Name = "Dgv_Ign_Angle4"}
    Friend WithEvents Dgv_Ign_Time1 As New DataGridView With {.Name = "Dgv_Ign_Time1"}
    Friend WithEvents Dgv_Ign_Time2 As New DataGridView With {.Name = "Dgv_Ign_Time2"}
    Friend WithEvents Dgv_Ign_Time3 As New DataGridView With {.Name = "Dgv_Ign_Time3"}
    Friend WithEvents Dgv_Ign_Time4 As New DataGridView With {.Name = "Dgv_Ign_Time4"}
    Friend WithEvents Dgv_AF_Dat1 As New DataGridView With {.Name = "Dgv_AF_Dat1"}
    Friend WithEvents Dgv_AF_Dat2 As New DataGridView With {.Name = "Dgv_AF_Dat2"}
    Friend WithEvents Dgv_AF_Dat3 As New DataGridView With {.Name = "Dgv_AF_Dat3"}
    Friend WithEvents Dgv_AF_Dat4 As New DataGridView With {.Name = "Dgv_AF_Dat4"}
    Friend WithEvents Dgv_Ect_Motor1 As New DataGridView With {.Name = "Dgv_Ect_Motor1"}
    Friend WithEvents Dgv_Ect_Motor2 As New DataGridView With {.Name = "Dgv_Ect_Motor2"}
    Friend WithEvents Dgv_Ect_Motor3 As New DataGridView With {.Name = "Dgv_Ect_Motor3"}
    Friend WithEvents Dgv_Ect_Motor4 As New DataGridView With {.Name = "Dgv_Ect_Motor4"}
    Friend WithEvents Dgv_Idle_Limit1 As New DataGridView With {.Name = "Dgv_Idle_Limit1"}
    Friend WithEvents Dgv_Idle_Limit2 As New DataGridView With {.Name = "Dgv_Idle_Limit2"}
    Friend WithEvents Dgv_Idle_Limit3 As New DataGridView With {.Name = "Dgv_Idle_Limit3"}
    Friend WithEvents Dgv_Idle_Limit4 As New DataGridView With {.Name = "Dgv_Idle_Limit4"}
    Friend WithEvents Dgv_vECT As New DataGridView With {.Name = "Dgv_vECT"}
    Friend WithEvents Dgv_vIAT As New DataGridView With {.Name = "Dgv_vIAT"}
    Friend WithEvents Dgv_vMAP As New DataGridView With {.Name = "Dgv_vMAP"}
    Friend WithEvents Dgv_vAFR As New DataGridView With {.Name = "Dgv_vAFR"}
    Friend WithEvents Dgv_Map_Motor As New DataGridView With {.Name = "Dgv_Map_Motor"}
    Friend WithEvents Dgv_IAT_INJ As New DataGridView With {.Name = "Dgv_IAT_INJ"}
    Friend WithEvents Dgv_EX_ADJ As New DataGridView With {.Name = "Dgv_EX_ADJ"}
    Friend WithEvents Dgv_Option As New DataGridView With {.Name = "Dgv_Option"}
    Friend WithEvents Dgv_AutoClutch As New DataGridView With {.Name = "Dgv_AutoClutch"}
    Friend WithEvents Dgv_Spare As New DataGridView With {.Name = "Dgv_Spare"}
    Friend WithEvents Dgv_MAP_INJ As New DataGridView With {.Name = "Dgv_MAP_INJ"}
    Friend WithEvents Dgv_ECT_INJ As New DataGridView With {.Name = "Dgv_ECT_INJ"}
    Friend WithEvents Dgv_ECT_IGN As New DataGridView With {.Name = "Dgv_ECT_IGN"}
    Friend WithEvents Dgv_No As New DataGridView With {.Name = "Dgv_No"}
    Friend WithEvents txtAutoClutchRPM As New TextBox With {.Name = "txtAutoClutchRPM", .Text = "0"}
    Friend WithEvents lblSpare As New Label With {.Name = "lblSpare", .Text = "Spare"}
    Friend WithEvents grpEctMotor As New GroupBox With {.Name = "grpEctMotor", .Text = "ECT Motor"}
    Friend WithEvents grpIdleLimit As New GroupBox With {.Name = "grpIdleLimit", .Text = "Idle Limit"}
    Friend WithEvents grp_vEct As New GroupBox With {.Name = "grp_vEct", .Text = "ECT Voltage"}
    Friend WithEvents grp_vIat As New GroupBox With {.Name = "grp_vIat", .Text = "IAT Voltage"}
    Friend WithEvents grp_vMap As New GroupBox With {.Name = "grp_vMap", .Text = "MAP Voltage"}
    Friend WithEvents grp_vAFR As New GroupBox With {.Name = "grp_vAFR", .Text = "AFR Voltage"}
    Friend WithEvents grpMapMotor As New GroupBox With {.Name = "grpMapMotor", .Text = "MAP Motor"}
    Friend WithEvents grpIatInj As New GroupBox With {.Name = "grpIatInj", .Text = "IAT Inj"}
    Friend WithEvents grpExAdj As New GroupBox With {.Name = "grpExAdj", .Text = "Ex Adj"}
    Friend WithEvents grpOther As New GroupBox With {.Name = "grpOther", .Text = "Other"}
    Friend WithEvents GroupBoxVoltage As New GroupBox With {.Name = "GroupBoxVoltage", .Text = "Voltage"}
    Friend WithEvents GroupBoxSetup As New GroupBox With {.Name = "GroupBoxSetup", .Text = "Setup"}
    Friend WithEvents GroupBoxInfo As New GroupBox With {.Name = "GroupBoxInfo", .Text = "Info"}
    Friend WithEvents GroupBoxAFR As New GroupBox With {.Name = "GroupBoxAFR", .Text = "AFR"}

    Private Sub InitializeComponent()
        Text = "braviNex"
        ClientSize = New Size(1600, 900)
        AutoScroll = True
        MenuStrip.Items.AddRange({MenuFile, MenuData, MenuCom, menuStudyTPS, menuHelp})
        tspFunction.Items.AddRange({tspBtnOilTime1, tspBtnOilAngle2, tspBtnIgnAngle3, tspBtnIgnTime4, tspBtnAfr5, tspBtnIdleLimit6})
        tspNumber.Items.AddRange({TspNo1, TspNo2, TspNo3, TspNo4})
        txtInput.TextBox.MinimumSize = New Size(80, 0)
        cboUnit.Items.AddRange({"Amount", "%"})
        cboUnit.SelectedIndex = 0
        tspAddSub.Items.AddRange({txtInput, cboUnit, tspBtnAdd, tspBtnSub})
        tspAFR_Tab.Items.AddRange({tspBtnAfrRecord, tspBtnAfrPoor})
        ' The last control added is docked first: MenuStrip above tspMain.
        Controls.AddRange({tspMain, MenuStrip})
        MainMenuStrip = MenuStrip

        Put(Me, 0, 52, 410, 25, tspFunction)
        Put(Me, 420, 52, 520, 25, tspNumber)
        Put(Me, 960, 52, 330, 25, tspAddSub)
        Put(Me, 1300, 52, 270, 25, tspAFR_Tab)

        ' The twenty bank tables share one area, one on show at a time.
        Put(Me, 0, 80, 1570, 308, pnlDgv)
        Put(pnlDgv, 0, 0, 50, 20, PicRT)
        Put(pnlDgv, 0, 0, 1570, 308, Dgv_Oil_Time1, Dgv_Oil_Time2, Dgv_Oil_Time3, Dgv_Oil_Time4,
            Dgv_Oil_Angle1, Dgv_Oil_Angle2, Dgv_Oil_Angle3, Dgv_Oil_Angle4, Dgv_Ign_Angle1, Dgv_Ign_Angle2,
            Dgv_Ign_Angle3, Dgv_Ign_Angle4, Dgv_Ign_Time1, Dgv_Ign_Time2, Dgv_Ign_Time3, Dgv_Ign_Time4,
            Dgv_AF_Dat1, Dgv_AF_Dat2, Dgv_AF_Dat3, Dgv_AF_Dat4)

        Put(Me, 0, 390, 1570, 265, GroupBoxSetup)
        Put(GroupBoxSetup, 10, 20, 520, 70, grpEctMotor)
        Put(grpEctMotor, 5, 18, 510, 46, Dgv_Ect_Motor1, Dgv_Ect_Motor2, Dgv_Ect_Motor3, Dgv_Ect_Motor4)
        Put(GroupBoxSetup, 540, 20, 490, 110, grpIdleLimit)
        Put(grpIdleLimit, 5, 18, 480, 86, Dgv_Idle_Limit1, Dgv_Idle_Limit2, Dgv_Idle_Limit3, Dgv_Idle_Limit4)
        Put(GroupBoxSetup, 1040, 20, 520, 70, grpMapMotor)
        Put(grpMapMotor, 5, 18, 510, 46, Dgv_Map_Motor)
        Put(GroupBoxSetup, 10, 95, 520, 70, grpIatInj)
        Put(grpIatInj, 5, 18, 510, 46, Dgv_IAT_INJ)
        Put(GroupBoxSetup, 1040, 95, 520, 90, grpExAdj)
        Put(grpExAdj, 5, 18, 510, 66, Dgv_EX_ADJ)
        Put(GroupBoxSetup, 540, 130, 490, 128, grpOther)
        Put(grpOther, 5, 18, 270, 104, Dgv_Option)
        Put(grpOther, 280, 18, 205, 46, Dgv_AutoClutch)
        Put(grpOther, 280, 70, 80, 20, txtAutoClutchRPM)
        Put(GroupBoxSetup, 10, 170, 520, 20, lblSpare)
        Put(GroupBoxSetup, 10, 190, 520, 46, Dgv_Spare)

        Put(Me, 0, 660, 1570, 155, GroupBoxVoltage)
        Put(GroupBoxVoltage, 10, 20, 770, 62, grp_vEct)
        Put(GroupBoxVoltage, 790, 20, 770, 62, grp_vIat)
        Put(GroupBoxVoltage, 10, 85, 770, 62, grp_vMap)
        Put(GroupBoxVoltage, 790, 85, 770, 62, grp_vAFR)
        Put(grp_vEct, 5, 15, 760, 42, Dgv_vECT)
        Put(grp_vIat, 5, 15, 760, 42, Dgv_vIAT)
        Put(grp_vMap, 5, 15, 760, 42, Dgv_vMAP)
        Put(grp_vAFR, 5, 15, 760, 42, Dgv_vAFR)

        Put(Me, 0, 820, 780, 50, GroupBoxInfo)
        Put(Me, 790, 820, 780, 50, GroupBoxAFR)
        Put(Me, 0, 875, 1570, 246, Dgv_MAP_INJ)
        Put(Me, 0, 1125, 1570, 246, Dgv_ECT_INJ)
        Put(Me, 0, 1375, 1570, 246, Dgv_ECT_IGN)
        Put(Me, 0, 1625, 400, 46, Dgv_No)
    End Sub

    ''' <summary>
    ''' Sets the bounds of each control and adds it to parent.
    ''' </summary>
    Private Sub Put(ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal ParamArray ctl() As Control)
        For Each c In ctl
            c.SetBounds(x, y, w, h)
            parent.Controls.Add(c)
        Next
    End Sub

End Class
