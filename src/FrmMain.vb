''' <summary>
''' Routes the main window's events to the start-up and display routines. Load runs Initialise once.
''' The function and bank buttons store their sender in the shared SwObjFun or SwObjNumber before
''' proShowFunction redraws, the same order Initialise uses. Add and subtract act on ShowDgv and
''' then recolour it.
''' </summary>
Public Class FrmMain

    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Initialise()
    End Sub

    Private Sub tspBtnFunction_Click(sender As Object, e As EventArgs) Handles tspBtnOilTime1.Click, tspBtnOilAngle2.Click, tspBtnIgnAngle3.Click, tspBtnIgnTime4.Click, tspBtnAfr5.Click, tspBtnIdleLimit6.Click
        SwObjFun = sender
        proShowFunction()
    End Sub

    ''' <summary>
    ''' Bank buttons are exclusive: each click checks the clicked one and unchecks the other three.
    ''' </summary>
    Private Sub TspNo_Click(sender As Object, e As EventArgs) Handles TspNo1.Click, TspNo2.Click, TspNo3.Click, TspNo4.Click
        SwObjNumber = sender
        For Each b In {TspNo1, TspNo2, TspNo3, TspNo4}
            b.Checked = b Is sender
        Next
        proShowFunction()
    End Sub

    Private Sub tspBtnAddSub_Click(sender As Object, e As EventArgs) Handles tspBtnAdd.Click, tspBtnSub.Click
        ' sender Is tspBtnAdd gives True for add and False for subtract, so one handler serves
        ' both buttons.
        proAddSub(ShowDgv, sender Is tspBtnAdd)
        ' Cells are recoloured after their values change so that colour follows the new values.
        proDgv_Color()
    End Sub

    Private Sub tspBtnAfrRecord_Click(sender As Object, e As EventArgs) Handles tspBtnAfrRecord.Click
        frmAfrRecord.Show()
    End Sub

    Private Sub tspBtnAfrPoor_Click(sender As Object, e As EventArgs) Handles tspBtnAfrPoor.Click
        frmAfrPoor.Show()
    End Sub

End Class
