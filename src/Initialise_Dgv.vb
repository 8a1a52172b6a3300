' Sets up and drives the tuning tables of the main form and its two side windows.
' proInilitizeDataGridView sizes every grid, marks the editable cells of the settings grids, fills
' in starting values and lays out the side windows. proShowFunction passes the chosen function
' button SwObjFun to six handlers. The matching handler checks its button, hides all bank tables
' and records the chosen bank's table in the shared ShowDgv, which is shown only after all six
' have run. Colour shading and conversions between time values and integer counts scaled by PSCR
' serve the rest of the program.
Imports System
Imports VB = Microsoft.VisualBasic

Module Initialise_Dgv
    ''' <summary>
    ''' Converts milliseconds to a count as i * 500 / PSCR, which becomes an Integer by
    ''' round-half-to-even. For example, 2 ms with PSCR 8 gives 125.
    ''' </summary>
    Public Function MsToPulseCount(ByVal i As Single, ByVal PSCR As Integer) As Integer

        Return i * 500 / PSCR
    End Function
    ''' <summary>
    ''' Inverse of MsToPulseCount, rounded to two decimals: 125 with PSCR 8 gives 2.
    ''' </summary>
    Public Function PulseCountToMs(ByVal i As Single, ByVal PSCR As Integer) As Single

        Return Math.Round(i * PSCR / 500, 2)
    End Function

    ''' <summary>
    ''' Converts seconds to a count of 5 ms steps divided by PSCR. For example, 1 s with PSCR 1
    ''' gives 200, and with PSCR 4 gives 50.
    ''' </summary>
    Public Function Second_To_Ms5(ByVal i As Single, ByVal PSCR As Integer) As Integer

        Return i * 1000 / 5 / PSCR
    End Function

    Public Function Ms5_To_Second(ByVal i As Single, ByVal PSCR As Integer) As Single

        ' With PSCR 64 the result is a whole number; otherwise it has one decimal. So 10 with PSCR
        ' 64 is 3.2, returned as 3, and 50 with PSCR 4 gives 1.0.
        If PSCR = 64 Then
            Return CInt(i * PSCR * 5 / 1000)
        Else
            Return Math.Round(i * PSCR * 5 / 1000, 1)
        End If
    End Function

    ''' <summary>
    ''' Only the oil time and ignition angle functions are shaded, and only when SwObjFun is that
    ''' function's button. All four bank tables of the function are coloured together.
    ''' </summary>
    Sub proDgv_Color()
        With FrmMain
            If SwObjFun.name = .tspBtnOilTime1.Name Then
                proDgv_Color_B(.Dgv_Oil_Time1)
                proDgv_Color_B(.Dgv_Oil_Time2)
                proDgv_Color_B(.Dgv_Oil_Time3)
                proDgv_Color_B(.Dgv_Oil_Time4)
            End If

            If SwObjFun.name = .tspBtnIgnAngle3.Name Then
                proDgv_Color_B(.Dgv_Ign_Angle1)
                proDgv_Color_B(.Dgv_Ign_Angle2)
                proDgv_Color_B(.Dgv_Ign_Angle3)
                proDgv_Color_B(.Dgv_Ign_Angle4)
            End If

        End With
    End Sub

    Sub proInilitizeDataGridView()
        With FrmMain
            DgvPageIdle = .Dgv_Idle_Limit1
            DgvPageOption = .Dgv_Option
            DgvPageVoltage = .Dgv_vAFR

            ' Each call makes cols + 1 columns and the given number of rows, so 30, 14 gives 31
            ' columns by 14 rows, with the header text over column 0.
            InitializeDataGridView(frmAfrRecord.Dgv_AFR_Record, 30, 14, "TPS")
            InitializeDataGridView(frmAfrPoor.Dgv_AFR_Poor, 30, 14, "TPS")

            InitializeDataGridView(.Dgv_Oil_Time1, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Time2, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Time3, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Time4, 30, 14, "TPS")

            InitializeDataGridView(.Dgv_Oil_Angle1, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Angle2, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Angle3, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Oil_Angle4, 30, 14, "TPS")

            InitializeDataGridView(.Dgv_Ign_Angle1, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Ign_Angle2, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Ign_Angle3, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_Ign_Angle4, 30, 14, "TPS")

            InitializeDataGridView(.Dgv_Ign_Time1, 30, 1, "RPM")
            InitializeDataGridView(.Dgv_Ign_Time2, 30, 1, "RPM")
            InitializeDataGridView(.Dgv_Ign_Time3, 30, 1, "RPM")
            InitializeDataGridView(.Dgv_Ign_Time4, 30, 1, "RPM")

            InitializeDataGridView(.Dgv_AF_Dat1, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_AF_Dat2, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_AF_Dat3, 30, 14, "TPS")
            InitializeDataGridView(.Dgv_AF_Dat4, 30, 14, "TPS")

            InitializeDataGridView(.Dgv_Ect_Motor1, 12, 1, "ECT")
            InitializeDataGridView(.Dgv_Ect_Motor2, 12, 1, "ECT")
            InitializeDataGridView(.Dgv_Ect_Motor3, 12, 1, "ECT")
            InitializeDataGridView(.Dgv_Ect_Motor4, 12, 1, "ECT")

            InitializeDataGridView(.Dgv_ECT_INJ, 30, 11, "+%PCT")
            InitializeDataGridView(.Dgv_ECT_IGN, 30, 11, "±∠°")

            InitializeDataGridView(.Dgv_Map_Motor, 11, 1, "MAP")
            InitializeDataGridView(.Dgv_IAT_INJ, 11, 1, "MAP")
            InitializeDataGridView(.Dgv_Spare, 11, 1, "Spare")

            InitializeDataGridView(.Dgv_EX_ADJ, 15, 2, "ExAdj")

            InitializeDataGridView(.Dgv_vAFR, 11, 1, "Point")
            InitializeDataGridView(.Dgv_vECT, 11, 1, "MAP")
            InitializeDataGridView(.Dgv_vIAT, 11, 1, "MAP")
            InitializeDataGridView(.Dgv_vMAP, 11, 1, "MAP")

            InitializeDataGridView(.Dgv_AutoClutch, 5, 1, "AutoClutch")
            InitializeDataGridView(.Dgv_MAP_INJ, 30, 11, "KPa")

            InitializeDataGridView(.Dgv_Option, 8, 4, "")

            InitializeDataGridView(.Dgv_Idle_Limit1, 8, 3, "IDLE")
            InitializeDataGridView(.Dgv_Idle_Limit2, 8, 3, "IDLE")
            InitializeDataGridView(.Dgv_Idle_Limit3, 8, 3, "IDLE")
            InitializeDataGridView(.Dgv_Idle_Limit4, 8, 3, "IDLE")

            ' This must follow InitializeDataGridView, because the cells it marks exist only once
            ' the column and row counts are set. It must also come before ResetDgvDat, which
            ' zeroes only cells that are not read-only, so the name and unit columns are left
            ' alone.
            setupDgv_Setup(.Dgv_Option, 8, 4)

            setupDgv_Setup(.Dgv_Idle_Limit1, 8, 3)
            setupDgv_Setup(.Dgv_Idle_Limit2, 8, 3)
            setupDgv_Setup(.Dgv_Idle_Limit3, 8, 3)
            setupDgv_Setup(.Dgv_Idle_Limit4, 8, 3)

            ResetDgvDat()

            proDgvSetup(frmAfrRecord.Dgv_AFR_Record, frmAfrRecord, frmAfrRecord.Tsp)

            proDgvSetup(frmAfrPoor.Dgv_AFR_Poor, frmAfrPoor, frmAfrPoor.Tsp)

            ' PicRT is made three pixels shorter than a header row and placed at position 0, 0 of
            ' its container.
            .PicRT.Height = DGV_HIGHT - 3
            .PicRT.Top = 0
            .PicRT.Left = 0
        End With
    End Sub



    ''' <summary>
    ''' obj is the chosen function button and obj2 is this handler's button, compared by Name. On a
    ''' match, obj2 is checked, every bank table and import toggle is hidden, the chosen bank's oil
    ''' time table is noted in ShowDgv, and the four oil time toggles are shown. Otherwise obj2 is
    ''' only unchecked. Noting the table before AllNoShow does no harm, since Obj_if_Show only
    ''' stores the grid.
    ''' </summary>
    Sub OnOilTimeSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain
            If obj.Name = obj2.Name Then
                Obj_if_Show(.Dgv_Oil_Time1, .TspNo1)
                Obj_if_Show(.Dgv_Oil_Time2, .TspNo2)
                Obj_if_Show(.Dgv_Oil_Time3, .TspNo3)
                Obj_if_Show(.Dgv_Oil_Time4, .TspNo4)
                proSelect(obj2)
                AllNoShow(True)
                Dim i As Integer
                For i = 1 To 4
                    ImpInjTime(i).Visible = True
                Next
            Else
                proUnSelect(obj2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides obj at once, depending on whether obj2 is the chosen bank button SwObjNumber.
    ''' Obj_if_Show, by contrast, only records the grid.
    ''' </summary>
    Sub Obj_if_ShowA(ByVal obj As Object, ByVal obj2 As Object)
        If SwObjNumber.name = obj2.name Then
            proShow(obj)
        Else
            proUnShow(obj)
        End If
    End Sub

    ''' <summary>
    ''' Only the bank whose button name matches SwObjNumber writes ShowDgv. If none matches, ShowDgv
    ''' keeps the grid it held before.
    ''' </summary>
    Sub Obj_if_Show(ByVal obj As Object, ByVal obj2 As Object)
        If SwObjNumber.name = obj2.name Then
            ShowDgv = obj
        End If
    End Sub

    ''' <summary>
    ''' A match shows two groups. The chosen bank's ECT motor table goes through ShowDgv, while its
    ''' idle limit table is shown directly and the other three are hidden, because AllNoShow does
    ''' not cover the idle limit tables. A mismatch also hides both groups.
    ''' </summary>
    Sub OnIdleLimitSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain

            If obj.Name = obj2.Name Then
                AllNoShow(True)
                proSelect(obj2)
                Obj_if_Show(.Dgv_Ect_Motor1, .TspNo1)
                Obj_if_Show(.Dgv_Ect_Motor2, .TspNo2)
                Obj_if_Show(.Dgv_Ect_Motor3, .TspNo3)
                Obj_if_Show(.Dgv_Ect_Motor4, .TspNo4)

                proShow(.grpEctMotor)
                proShow(.grpIdleLimit)

                Obj_if_ShowA(.Dgv_Idle_Limit1, .TspNo1)
                Obj_if_ShowA(.Dgv_Idle_Limit2, .TspNo2)
                Obj_if_ShowA(.Dgv_Idle_Limit3, .TspNo3)
                Obj_if_ShowA(.Dgv_Idle_Limit4, .TspNo4)
                Dim i As Integer
                For i = 1 To 4
                    ImpIdleLimit(i).Visible = True
                    ImpEctMotor(i).Visible = True
                Next
            Else
                proUnSelect(obj2)

                proUnShow(.grpEctMotor)
                proUnShow(.grpIdleLimit)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Follows the same steps as OnOilTimeSelected, for the oil angle tables and their import
    ''' toggles.
    ''' </summary>
    Sub OnOilAngleSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain
            If obj.Name = obj2.Name Then
                Obj_if_Show(.Dgv_Oil_Angle1, .TspNo1)
                Obj_if_Show(.Dgv_Oil_Angle2, .TspNo2)
                Obj_if_Show(.Dgv_Oil_Angle3, .TspNo3)
                Obj_if_Show(.Dgv_Oil_Angle4, .TspNo4)
                proSelect(obj2)
                AllNoShow(True)
                Dim i As Integer
                For i = 1 To 4
                    ImpInjAngle(i).Visible = True
                Next
            Else
                proUnSelect(obj2)
            End If
        End With
    End Sub

    Sub OnIgnAngleSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain
            If obj.Name = obj2.Name Then
                proSelect(obj2)
                AllNoShow(True)
                Obj_if_Show(.Dgv_Ign_Angle1, .TspNo1)
                Obj_if_Show(.Dgv_Ign_Angle2, .TspNo2)
                Obj_if_Show(.Dgv_Ign_Angle3, .TspNo3)
                Obj_if_Show(.Dgv_Ign_Angle4, .TspNo4)

                Dim i As Integer
                For i = 1 To 4
                    ImpIgnAngle(i).Visible = True
                Next
            Else
                proUnSelect(obj2)
            End If
        End With
    End Sub

    Sub OnIgnTimeSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain
            If obj.Name = obj2.Name Then
                proSelect(obj2)
                AllNoShow(True)
                Obj_if_Show(.Dgv_Ign_Time1, .TspNo1)
                Obj_if_Show(.Dgv_Ign_Time2, .TspNo2)
                Obj_if_Show(.Dgv_Ign_Time3, .TspNo3)
                Obj_if_Show(.Dgv_Ign_Time4, .TspNo4)
                Dim i As Integer
                For i = 1 To 4
                    ImpIgnTime(i).Visible = True
                Next
            Else
                proUnSelect(obj2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' On a match, the AFR tab strip is shown along with the bank table. A mismatch hides the strip
    ''' again.
    ''' </summary>
    Sub OnAfrSelected(ByVal obj As Object, ByVal obj2 As Object)

        With FrmMain
            If obj.Name = obj2.Name Then
                proSelect(obj2)
                AllNoShow(True)
                Obj_if_Show(.Dgv_AF_Dat1, .TspNo1)
                Obj_if_Show(.Dgv_AF_Dat2, .TspNo2)
                Obj_if_Show(.Dgv_AF_Dat3, .TspNo3)
                Obj_if_Show(.Dgv_AF_Dat4, .TspNo4)

                proShow(.tspAFR_Tab)
                Dim i As Integer
                For i = 1 To 4
                    ImpAfr(i).Visible = True
                Next
            Else
                proUnSelect(obj2)
                proUnShow(.tspAFR_Tab)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Column 0 holds the row labels under header; columns 1 to cols are headed 1 to cols.
    ''' </summary>
    Sub InitializeDataGridView(ByVal dgv As DataGridView, ByVal cols As Integer, ByVal rows As Integer, ByVal header As String)
        With dgv
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' The columns fill the width, so the table scrolls only up and down.
            .ScrollBars = ScrollBars.Vertical
            .ColumnHeadersHeight = DGV_HIGHT
            .ColumnCount = cols + 1
            .Columns(0).HeaderText = header
            .Columns(0).ReadOnly = True
            For i = 1 To cols
                .Columns(i).HeaderText = i
            Next
            ' The template height is set before RowCount, so every new row is created at
            ' DGV_HIGHT.
            .RowTemplate.Height = DGV_HIGHT
            .RowCount = rows
        End With
    End Sub

    ''' <summary>
    ''' A settings grid holds three settings a row, each three columns wide: name, value, unit.
    ''' Only the value columns can be edited.
    ''' </summary>
    Sub setupDgv_Setup(ByVal dgv As DataGridView, ByVal cols As Integer, ByVal rows As Integer)
        For j = 0 To rows - 1
            For i = 0 To cols
                ' Value columns are those where i Mod 3 = 1, that is 1, 4 and 7. With cols 8, the
                ' loop covers columns 0 to 8, the nine columns InitializeDataGridView made.
                dgv(i, j).ReadOnly = i Mod 3 <> 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Setting i of a settings grid: the value column of setting i Mod 3 in row i \ 3.
    ''' </summary>
    Function proRdDgv3(ByVal Obj As DataGridView, ByVal i As Integer) As Object
        ' Setting 5 lies in column 3 * 2 + 1 = 7 of row 1. Valid indices run from 0 to three times
        ' the row count minus one.
        Return Obj(3 * (i Mod 3) + 1, i \ 3).Value
    End Function

    ''' <summary>
    ''' Every grid of the three windows starts with 0 in each cell a user can edit and the row's
    ''' number in column 0.
    ''' </summary>
    Sub ResetDgvDat()
        proResetDgvDat(FrmMain)
        proResetDgvDat(frmAfrRecord)
        proResetDgvDat(frmAfrPoor)
    End Sub

    Sub proResetDgvDat(ByVal parent As Control)
        ' Recurses into every child control, so grids inside panels or groups are reached too.
        ' Read-only cells other than column 0 keep what they hold.
        For Each c As Control In parent.Controls
            If TypeOf c Is DataGridView Then
                For Each r As DataGridViewRow In CType(c, DataGridView).Rows
                    For Each cell As DataGridViewCell In r.Cells
                        If cell.ColumnIndex = 0 Then
                            cell.Value = r.Index + 1
                        ElseIf Not cell.ReadOnly Then
                            cell.Value = 0
                        End If
                    Next
                Next
            End If
            proResetDgvDat(c)
        Next
    End Sub

    ''' <summary>
    ''' Lays the grid out on its window below the window's tool strip.
    ''' </summary>
    Sub proDgvSetup(ByVal dgv As DataGridView, ByVal frm As Form, ByVal tsp As ToolStrip)
        ' The grid starts at the strip's height and takes the rest of the client area. Anchoring
        ' on all four sides lets it grow and shrink with the window.
        dgv.SetBounds(0, tsp.Height, frm.ClientSize.Width, frm.ClientSize.Height - tsp.Height)
        dgv.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' Colours each numeric data cell from the table's lowest value (white) to its highest (red).
    ''' </summary>
    Sub proDgv_Color_B(ByVal dgv As DataGridView)
        Dim lo As Single = Single.MaxValue, hi As Single = Single.MinValue
        For Each cell As DataGridViewCell In proDataCells(dgv)
            lo = Math.Min(lo, CSng(cell.Value))
            hi = Math.Max(hi, CSng(cell.Value))
        Next
        For Each cell As DataGridViewCell In proDataCells(dgv)
            ' k runs from 0 at lo to 155 at hi and is rounded to an Integer. With lo 10, hi 20 and
            ' a cell of 15, k is 77.5, which rounds to 78, giving the colour 255, 177, 177. When
            ' all values are equal, k stays 0 and every cell is white.
            Dim k As Integer = If(hi > lo, 155 * (cell.Value - lo) / (hi - lo), 0)
            cell.Style.BackColor = Color.FromArgb(255, 255 - k, 255 - k)
        Next
    End Sub

    ''' <summary>
    ''' Skips column 0 and non-numeric cells. An empty or all-text table gives an empty list, and
    ''' then nothing is coloured.
    ''' </summary>
    Function proDataCells(ByVal dgv As DataGridView) As List(Of DataGridViewCell)
        Dim cells As New List(Of DataGridViewCell)
        For Each r As DataGridViewRow In dgv.Rows
            For i = 1 To dgv.ColumnCount - 1
                If IsNumeric(r.Cells(i).Value) Then cells.Add(r.Cells(i))
            Next
        Next
        Return cells
    End Function

    ''' <summary>
    ''' These four helpers take Object and use late binding, so the Checked or Visible property is
    ''' looked up only when the call runs.
    ''' </summary>
    Sub proSelect(ByVal obj As Object)
        obj.Checked = True
    End Sub

    Sub proUnSelect(ByVal obj As Object)
        obj.Checked = False
    End Sub

    Sub proShow(ByVal obj As Object)
        obj.Visible = True
    End Sub

    Sub proUnShow(ByVal obj As Object)
        obj.Visible = False
    End Sub

    ''' <summary>
    ''' AllNoShow(True) hides every bank table of the six functions and every import toggle.
    ''' </summary>
    Sub AllNoShow(ByVal b As Boolean)
        ' With b False, the same tables and toggles are shown instead. Controls.Find also searches
        ' nested controls and the first match is used: s Dgv_Oil_Time with i 2 gives
        ' Dgv_Oil_Time2. Each Imp array is read at indices 1 to 4.
        For i = 1 To 4
            For Each s In {"Dgv_Oil_Time", "Dgv_Oil_Angle", "Dgv_Ign_Angle", "Dgv_Ign_Time", "Dgv_AF_Dat", "Dgv_Ect_Motor"}
                FrmMain.Controls.Find(s & i, True)(0).Visible = Not b
            Next
            For Each Imp In {ImpInjTime, ImpInjAngle, ImpIgnAngle, ImpIgnTime, ImpAfr, ImpEctMotor, ImpIdleLimit}
                Imp(i).Visible = Not b
            Next
        Next
    End Sub

    ''' <summary>
    ''' Puts the table of the chosen function (SwObjFun) and bank (SwObjNumber) on show.
    ''' </summary>
    Sub proShowFunction()
        With FrmMain
            ' Each handler compares SwObjFun with its own button, so the matching one sets up its
            ' tables and the others uncheck their buttons.
            OnOilTimeSelected(SwObjFun, .tspBtnOilTime1)
            OnOilAngleSelected(SwObjFun, .tspBtnOilAngle2)
            OnIgnAngleSelected(SwObjFun, .tspBtnIgnAngle3)
            OnIgnTimeSelected(SwObjFun, .tspBtnIgnTime4)
            OnAfrSelected(SwObjFun, .tspBtnAfr5)
            OnIdleLimitSelected(SwObjFun, .tspBtnIdleLimit6)
        End With
        ' This must follow the six handlers, because the matching one ran AllNoShow, which would
        ' hide a table shown earlier. Shading then applies only when the chosen function is oil
        ' time or ignition angle.
        proShow(ShowDgv)
        proDgv_Color()
    End Sub

End Module
