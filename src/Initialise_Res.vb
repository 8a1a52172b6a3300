Partial Module Initialise_Res

    Public FontMain As New Font("Arial", 9)
    Public FontMain_BB As New Font("Arial", 9, FontStyle.Bold)
    Public FontTool As New Font("Arial", 10)
    Public Font_Txt As New Font("Arial", 9, FontStyle.Bold)
    Public FontColor_lbl As Color = Color.Blue

    ''' <summary>
    ''' The row height of every grid.
    ''' </summary>
    Public Const DGV_HIGHT As Integer = 20

    Public DgvPageIdle As DataGridView, DgvPageOption As DataGridView, DgvPageVoltage As DataGridView
    ''' <summary>
    ''' The bank table of the chosen function and bank.
    ''' </summary>
    Public ShowDgv As DataGridView
    ''' <summary>
    ''' The function button and the bank button now chosen.
    ''' </summary>
    Public SwObjFun As Object, SwObjNumber As Object

    ''' <summary>
    ''' False: the AFR sensor is narrow band and its voltage is read against the last column of
    ''' Dgv_vAFR. True: it is read through the whole table of AFR_VoltageToDat.
    ''' </summary>
    Public B_EX_O2S As Boolean = False

    ''' <summary>
    ''' The import toggles of the four banks of each function, indexed 1 to 4.
    ''' </summary>
    Public ImpInjTime() As ToolStripButton, ImpInjAngle() As ToolStripButton, ImpIgnAngle() As ToolStripButton,
        ImpIgnTime() As ToolStripButton, ImpAfr() As ToolStripButton, ImpEctMotor() As ToolStripButton,
        ImpIdleLimit() As ToolStripButton

    Sub Main()
        Application.Run(FrmMain)
    End Sub

    ''' <summary>
    ''' The start-up routine, run by FrmMain's Load.
    ''' </summary>
    Sub Initialise()
        ImpInjTime = proNewImp("Inj T")
        ImpInjAngle = proNewImp("Inj A")
        ImpIgnAngle = proNewImp("Ign A")
        ImpIgnTime = proNewImp("Ign T")
        ImpAfr = proNewImp("AFR ")
        ImpEctMotor = proNewImp("ECT ")
        ImpIdleLimit = proNewImp("Idle ")

        proInilitizeDataGridView()
        proDgvDoublebuffered()
        proTspNoBorder()
        ResFont()

        With FrmMain
            SwObjNumber = .TspNo1
            proSelect(.TspNo1)
            SwObjFun = .tspBtnOilTime1
        End With
        proShowFunction()
    End Sub

    ''' <summary>
    ''' Adds the hidden import toggles of banks 1 to 4 to tspNumber, after the bank buttons.
    ''' </summary>
    Function proNewImp(ByVal txt As String) As ToolStripButton()
        Dim Imp(4) As ToolStripButton
        For i = 1 To 4
            Imp(i) = New ToolStripButton(txt & i) With {.CheckOnClick = True, .Visible = False}
            FrmMain.tspNumber.Items.Add(Imp(i))
        Next
        Return Imp
    End Function

End Module
