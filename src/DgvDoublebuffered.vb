' Sets how the main form's controls look. Tool strips get a renderer that draws no border, and
' every strip except the main one is undocked and lays its items out in flow. Data grids get
' double buffering switched on by reflection, so they redraw with less flicker. proTspNoBorder and
' proDgvDoublebuffered each walk a fixed list of controls and hand each one to the routine that
' handles a single control.
Imports System.Windows.Forms
Imports System.Reflection
Module DgvDoublebuffered

    Sub proTspNoBorder()
        With FrmMain
            proTspNoBorderA(.tspAddSub)
            proTspNoBorderA(.tspMain)
            proTspNoBorderA(.tspFunction)
            proTspNoBorderA(.tspNumber)
            proTspNoBorderA(.tspAFR_Tab)

        End With
    End Sub
    ''' <summary>
    ''' Drawing stays with the system renderer except for the border, whose override draws nothing.
    ''' </summary>
    Public Class CustomRenderer
        Inherits ToolStripSystemRenderer
        Public Sub New()
        End Sub


        '隐藏窗体的边框线
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        End Sub
    End Class
    Sub proTspNoBorderA(ByVal Obj As ToolStrip)

        Obj.Renderer = New CustomRenderer()

        ' Strips are compared by Name, so the main strip keeps its designer layout and docking,
        ' while every other strip is undocked and wraps its items.
        If Not Obj.Name = FrmMain.tspMain.Name Then
            Obj.LayoutStyle = ToolStripLayoutStyle.Flow
            Obj.Dock = DockStyle.None
        End If

    End Sub
    Sub proDgv_Double(ByVal Obj As DataGridView)
        Dim dgvType As Type = Obj.GetType()
        ' DoubleBuffered is a protected member of Control, so from outside the grid it can only be
        ' reached by looking it up with the NonPublic and Instance flags.
        Dim pi As PropertyInfo = dgvType.GetProperty("DoubleBuffered", (BindingFlags.Instance Or BindingFlags.NonPublic))
        pi.SetValue(Obj, True, Nothing)
    End Sub
    Sub proDgvDoublebuffered()
        With FrmMain
            proDgv_Double(.Dgv_Oil_Time1)
            proDgv_Double(.Dgv_Oil_Time2)
            proDgv_Double(.Dgv_Oil_Time3)
            proDgv_Double(.Dgv_Oil_Time4)

            proDgv_Double(.Dgv_Oil_Angle1)
            proDgv_Double(.Dgv_Oil_Angle2)
            proDgv_Double(.Dgv_Oil_Angle3)
            proDgv_Double(.Dgv_Oil_Angle4)

            proDgv_Double(.Dgv_Ign_Angle1)
            proDgv_Double(.Dgv_Ign_Angle2)
            proDgv_Double(.Dgv_Ign_Angle3)
            proDgv_Double(.Dgv_Ign_Angle4)

            proDgv_Double(.Dgv_Ign_Time1)
            proDgv_Double(.Dgv_Ign_Time2)
            proDgv_Double(.Dgv_Ign_Time3)
            proDgv_Double(.Dgv_Ign_Time4)

            proDgv_Double(.Dgv_AF_Dat1)
            proDgv_Double(.Dgv_AF_Dat2)
            proDgv_Double(.Dgv_AF_Dat3)
            proDgv_Double(.Dgv_AF_Dat4)

            proDgv_Double(.Dgv_Idle_Limit1)
            proDgv_Double(.Dgv_Idle_Limit2)
            proDgv_Double(.Dgv_Idle_Limit3)
            proDgv_Double(.Dgv_Idle_Limit4)

            proDgv_Double(.Dgv_Ect_Motor1)
            proDgv_Double(.Dgv_Ect_Motor2)
            proDgv_Double(.Dgv_Ect_Motor3)
            proDgv_Double(.Dgv_Ect_Motor4)

            proDgv_Double(.Dgv_MAP_INJ)
            proDgv_Double(.Dgv_ECT_INJ)
            proDgv_Double(.Dgv_ECT_IGN)
            proDgv_Double(.Dgv_vECT)
            proDgv_Double(.Dgv_Map_Motor)

            proDgv_Double(.Dgv_No)

            proDgv_Double(.Dgv_Spare)
            proDgv_Double(.Dgv_vAFR)
            proDgv_Double(.Dgv_Option)

            proDgv_Double(.Dgv_vIAT)
            proDgv_Double(.Dgv_IAT_INJ)
            proDgv_Double(.Dgv_vMAP)
        End With

        ' The grids of the two side windows get the same treatment as those on the main form.
        proDgv_Double(frmAfrRecord.Dgv_AFR_Record)

        proDgv_Double(frmAfrPoor.Dgv_AFR_Poor)

    End Sub
End Module
