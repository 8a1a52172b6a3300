''' <summary>
''' Converts between sensor voltages, converter counts and engineering values for manifold pressure,
''' coolant temperature, intake temperature and air-fuel ratio, and checks that the main form's
''' tables hold numbers. Each conversion reads calibration voltages live from row 0 of a FrmMain
''' grid, where a column's position stands for an evenly spaced value set by a step constant, and
''' passes the bracketing pair of columns to Interpolation.proReckonA. VoltageToNumber and
''' NumberToVoltage link volts to a scale of 1024 counts per 5 V. proCheckData chains all table
''' checks and stops at the first failure.
''' </summary>
Module macroReckon

    Public Const TPS_CNT100 As Integer = 100
    Public Const EctHighLimit As Single = 140
    Public Const Ect_Step As Single = 14
    Public Const EctHighVoltage As Single = 0
    Public Const EctLowLimit As Single = 0
    Public Const EctLowVoltage As Single = 4.1015625F
    Public Const IatHighLimit As Single = 60
    Public Const Iat_Step As Single = 6
    Public Const IatLowLimit As Single = 0
    Public Const MapMaxValue As Single = 120
    Public Const Map_Step As Single = 12
    Public Const MapMaxValtage As Single = 14
    Public Const MapMinValue As Single = 0
    Public Const MapMinValtage As Single = 1.2F

#Region "MAP 计算"
#Region "       MAP 电压与数值转换"
    ''' <summary>
    ''' Column c holds the voltage for MAP (c-1)*Map_Step, rising left to right; the first column
    ''' whose voltage reaches i pairs with the column before it. Example: X = 3 brackets MAP 12 and
    ''' 24.
    ''' </summary>
    Public Function proReckonMAP(i As Single) As Integer
        With FrmMain
            For X = 2 To .Dgv_vMAP.ColumnCount - 1
                If i <= .Dgv_vMAP.Item(X, 0).Value Then
                    Return Interpolation.proReckonA(.Dgv_vMAP.Item(X - 1, 0).Value, (X - 2) * Map_Step, .Dgv_vMAP.Item(X, 0).Value, (X - 1) * Map_Step, i)
                End If
            Next X
            ' Input above every column clamps to the last column's value, e.g. 120 when
            ' ColumnCount is 12; the Integer return rounds fractional results.
            Return (.Dgv_vMAP.ColumnCount - 2) * Map_Step
        End With
    End Function


    Structure SensorRecord
        Dim Values() As Single
        Dim IdNumber As String
        Dim name As String
        Dim age As Integer
        Dim memo As String
    End Structure

    Public SensorTable As SensorRecord

    ''' <summary>
    ''' Uses the fixed end points (0, 1.2) and (120, 14) instead of the grid, rounded to two
    ''' decimals.
    ''' </summary>
    Public Function MapToValtage(i As Single) As Single
        Return Math.Round(Interpolation.proReckonA(MapMinValue, MapMinValtage, MapMaxValue, MapMaxValtage, i), 2)
    End Function

#End Region
#End Region

#Region "   温度传感器"

    ''' <summary>
    ''' Voltages fall as temperature rises, so the first column at or below i bounds the interval;
    ''' column c stands for (c-1)*14 degrees, and past the last column the result clamps.
    ''' </summary>
    Public Function proEct_VoltageToTemp(ByVal i As Single) As Integer
        With FrmMain
            For X = 2 To .Dgv_vECT.ColumnCount - 1
                If i >= .Dgv_vECT.Item(X, 0).Value Then
                    Return Interpolation.proReckonA(.Dgv_vECT.Item(X - 1, 0).Value, (X - 2) * Ect_Step, .Dgv_vECT.Item(X, 0).Value, (X - 1) * Ect_Step, i)
                End If
            Next X
            Return (.Dgv_vECT.ColumnCount - 2) * Ect_Step
        End With
    End Function

    ''' <summary>
    ''' T is column X's temperature; the first column with T &gt;= i brackets i. Example: i = 20
    ''' stops at X = 3 (28 degrees), pairing columns 2 and 3.
    ''' </summary>
    Public Function proEct_TempToVoltage(ByVal i As Single) As Integer
        Dim T As Single

        With FrmMain
            For X = 2 To .Dgv_vECT.ColumnCount - 1
                T = Ect_Step * (X - 1)
                If i <= T Then
                    T = Interpolation.proReckonA((X - 2) * Ect_Step, .Dgv_vECT.Item(X - 1, 0).Value, (X - 1) * Ect_Step, .Dgv_vECT.Item(X, 0).Value, i)
                    ' One unit is 4 counts: 2.5 V gives 512 counts, then 128.
                    T = CInt(VoltageToNumber(T) / 4)
                    Return T
                End If
            Next X
            ' Temperatures beyond the last column return that column's voltage on the same scale.
            Return VoltageToNumber(.Dgv_vECT.Item(.Dgv_vECT.ColumnCount - 1, 0).Value) / 4 '4：精度
        End With

    End Function

#End Region

#Region "   进气温度"

    ''' <summary>
    ''' Same scheme as proEct_VoltageToTemp with 6-degree columns, clamping at (ColumnCount-2)*6.
    ''' </summary>
    Public Function proReckonIAT(ByVal i As Single) As Integer

        With FrmMain

            For X = 2 To .Dgv_vIAT.ColumnCount - 1
                If i >= .Dgv_vIAT.Item(X, 0).Value Then
                    Return Interpolation.proReckonA(.Dgv_vIAT.Item(X - 1, 0).Value, (X - 2) * Iat_Step, .Dgv_vIAT.Item(X, 0).Value, (X - 1) * Iat_Step, i)
                End If
            Next X
            Return (.Dgv_vIAT.ColumnCount - 2) * Iat_Step
        End With

    End Function

#End Region

#Region "  AFR 数据"

    ''' <summary>
    ''' Returns a ratio: column n holds the voltage for ratio 19-n. Columns are skipped while v is
    ''' below the next column's voltage; the first next column at or below v gives the pair (column
    ''' X, 19-X) and (column X+1, 18-X). If none qualifies the result is 9.
    ''' </summary>
    Public Function AFR_VoltageToDat(ByVal v As Single) As Single
        Dim v0 As Single
        Dim v1 As Single
        With FrmMain
            For X = 1 To .Dgv_vAFR.ColumnCount - 2
                v0 = .Dgv_vAFR.Item(X, 0).Value
                v1 = .Dgv_vAFR.Item(X + 1, 0).Value
                If v < v1 Then
                    Continue For
                End If
                Return Interpolation.proReckonA(v0, 19 - X, v1, 18 - X, v)
            Next X
            Return 9
        End With
    End Function

    ''' <summary>
    ''' DAT值经过计算转换为AFR
    ''' </summary>
    ''' <param name="Dat"></param>
    ''' <returns></returns>
    Public Function proAFR_VoltageToDat(ByVal Dat As Integer) As Single
        ' When B_EX_O2S is False, only the last column's voltage is read, taken as ratio 14.7;
        ' voltages above it follow a line toward (1.2 V, 9) and the rest a line toward (0.1 V,
        ' 18). RT.vAFR records the voltage on both paths.
        If B_EX_O2S = False Then
            Dim v As Single = NumberToVoltage(Dat)
            RT.vAFR = v
            Dim v1 As Single = FrmMain.Dgv_vAFR.Item(FrmMain.Dgv_vAFR.ColumnCount - 1, 0).Value '电压值 V

            '超过上限或过下限，根据MAP上线电压对应的AFR线性计算
            If v > v1 Then
                Return Interpolation.proReckonA(v1, 14.7, MapMinValtage, 9, v)
            Else
                Return Interpolation.proReckonA(v1, 14.7, 0.1, 18, v)
            End If
        Else
            RT.vAFR = NumberToVoltage(Dat)
            Return AFR_VoltageToDat(RT.vAFR)
        End If
    End Function

    ''' <summary>
    ''' Only columns 1 to 10 are read. Column n holds the voltage for the ratio 19 - n, as in
    ''' AFR_VoltageToDat. The ratio falls across the columns whichever way the voltages run, so
    ''' both branches look for the first column whose ratio is at or below i.
    ''' </summary>
    Public Function A_F_To_Voltage(ByVal i As Single) As Single
        With FrmMain
            If Convert.ToSingle(.Dgv_vAFR.Item(1, 0).Value) > Convert.ToSingle(.Dgv_vAFR.Item(10, 0).Value) Then

                For n = 2 To 10
                    If i >= 19 - n Then

                        ' Example: i = 12.5 first passes at n = 7, pairing columns 6 (ratio 13)
                        ' and 7 (ratio 12).
                        Return Interpolation.proReckonA(20 - n, .Dgv_vAFR.Item(n - 1, 0).Value, 19 - n, .Dgv_vAFR.Item(n, 0).Value, i)
                    End If
                Next n

            Else
                For n = 2 To 10
                    If i >= 19 - n Then
                        Return Interpolation.proReckonA(20 - n, .Dgv_vAFR.Item(n - 1, 0).Value, 19 - n, .Dgv_vAFR.Item(n, 0).Value, i)
                    End If
                Next n
            End If
            ' Ratios below 9 pass no test and use columns 9 and 10 (ratios 10 and 9).
            Return Interpolation.proReckonA(10, .Dgv_vAFR.Item(9, 0).Value, 9, .Dgv_vAFR.Item(10, 0).Value, i)
        End With


    End Function

#End Region

#Region "电压 与DAT数值转换"

    ''' <summary>
    ''' 2.5 V maps to 512; neither direction clamps or rounds.
    ''' </summary>
    Public Function VoltageToNumber(i As Single) As Single
        Return i * 1024 / 5
    End Function

    Public Function NumberToVoltage(i As Single) As Single
        Return i * 5 / 1024
    End Function

#End Region

#Region "数据的检测"
    ''' <summary>
    ''' Grids are checked in order and the first failure stops the rest, so at most one warning
    ''' appears.
    ''' </summary>
    Public Function proCheckInjTime() As Boolean

        With FrmMain
            If Not proCheckDgv(.Dgv_Oil_Time1) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Time2) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Time3) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Time4) Then Return False
        End With
        Return True
    End Function

    Public Function proCheckInjAngle() As Boolean

        With FrmMain
            If Not proCheckDgv(.Dgv_Oil_Angle1) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Angle2) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Angle3) Then Return False
            If Not proCheckDgv(.Dgv_Oil_Angle4) Then Return False
        End With
        Return True
    End Function

    Public Function proCheckIgnAngle() As Boolean

        With FrmMain
            If Not proCheckDgv(.Dgv_Ign_Angle1) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Angle2) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Angle3) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Angle4) Then Return False
        End With
        Return True
    End Function

    Public Function proCheckIgnTime() As Boolean

        With FrmMain
            If Not proCheckDgv(.Dgv_Ign_Time1) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Time2) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Time3) Then Return False
            If Not proCheckDgv(.Dgv_Ign_Time4) Then Return False
        End With
        Return True
    End Function

    Public Function proCheckAFR_Dat() As Boolean

        With FrmMain
            If Not proCheckDgv(.Dgv_AF_Dat1) Then Return False
            If Not proCheckDgv(.Dgv_AF_Dat2) Then Return False
            If Not proCheckDgv(.Dgv_AF_Dat3) Then Return False
            If Not proCheckDgv(.Dgv_AF_Dat4) Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' Column 0 is skipped. An empty cell is not numeric and fails; the first bad cell shows a
    ''' warning and returns False.
    ''' </summary>
    Public Function proCheckDgv(ByVal obj As DataGridView) As Boolean
        Dim s As String
        For i = 0 To obj.RowCount - 1
            For j = 1 To obj.ColumnCount - 1
                s = obj.Item(j, i).Value
                If IsNumeric(s) = False Then
                    MsgBox("Enter illegal characters, please check......", MsgBoxStyle.Exclamation, "Exclamation")
                    Return False
                End If
            Next j
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Reads RowCount*3 entries through proRdDgv3 by flat index, e.g. 0 to 11 for four rows.
    ''' </summary>
    Public Function proCheckOption(ByVal Obj As DataGridView) As Boolean

        Dim s As String
        For i = 0 To Obj.RowCount * 3 - 1
            s = proRdDgv3(Obj, i)
            If IsNumeric(s) = False Then
                MsgBox("Enter illegal characters, please check......", MsgBoxStyle.Exclamation, "Exclamation")
                Return False
            End If
        Next i
        Return True

    End Function

    Public Function proCheckNumberAutoClutch() As Boolean

        With FrmMain
            ' Unlike the grid checks, this failure shows no message.
            If IsNumeric(.txtAutoClutchRPM.Text) = False Then Return False
        End With
        Return True


    End Function

    ''' <summary>
    ''' Later tables are examined only once earlier ones pass; the auto-clutch field comes last.
    ''' </summary>
    Public Function proCheckData() As Boolean

        With FrmMain
            If Not proCheckInjTime() Then Return False
            If Not proCheckInjAngle() Then Return False
            If Not proCheckIgnAngle() Then Return False
            If Not proCheckIgnTime() Then Return False
            If Not proCheckAFR_Dat() Then Return False

            If Not proCheckDgv(.Dgv_ECT_INJ) Then Return False
            If Not proCheckDgv(.Dgv_MAP_INJ) Then Return False

            If Not proCheckDgv(.Dgv_ECT_IGN) Then Return False

            If Not proCheckOption(.Dgv_Idle_Limit1) Then Return False
            If Not proCheckOption(.Dgv_Idle_Limit2) Then Return False
            If Not proCheckOption(.Dgv_Idle_Limit3) Then Return False
            If Not proCheckOption(.Dgv_Idle_Limit4) Then Return False
            If Not proCheckOption(.Dgv_Option) Then Return False

            If Not proCheckNumberAutoClutch() Then Return False

        End With
        Return True
    End Function

#End Region
End Module
