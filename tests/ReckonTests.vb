''' <summary>
''' Checks the data check and the conversion routines on tables of the shown FrmMain, filled with
''' known values. It covers proCheckData's warnings, MAP and ECT lookups from voltage, AFR from the
''' narrow band point or the whole table, and timing unit conversions. Cells changed for a check are
''' set back to 0 afterwards, so later tests on the same form see tables that pass.
''' </summary>
Public Class ReckonTests

    <Fact>
    Public Sub CheckDataWarnsOnceAtTheFirstBadCell()
        Dim f = Start()
        Dim warnings As Integer
        ' Text in this Dgv_Option cell passes with no warning.
        f.Dgv_Option(3, 0).Value = "name"
        Assert.True(RunClosingWarnings(AddressOf proCheckData, warnings))
        Assert.Equal(0, warnings)

        f.Dgv_AF_Dat3(5, 4).Value = "a"
        f.Dgv_AF_Dat3(6, 4).Value = "b"
        ' Two bad cells give one warning, because the check stops at the first.
        Assert.False(RunClosingWarnings(AddressOf proCheckData, warnings))
        Assert.Equal(1, warnings)
        f.Dgv_AF_Dat3(5, 4).Value = 0
        f.Dgv_AF_Dat3(6, 4).Value = 0

        f.Dgv_Option(7, 3).Value = "a"
        Assert.False(RunClosingWarnings(AddressOf proCheckData, warnings))
        Assert.Equal(1, warnings)
        f.Dgv_Option(7, 3).Value = 0

        ' A bad text box fails the check without opening a message box.
        f.txtAutoClutchRPM.Text = "x"
        Assert.False(RunClosingWarnings(AddressOf proCheckData, warnings))
        Assert.Equal(0, warnings)
        f.txtAutoClutchRPM.Text = "0"
    End Sub

    <Fact>
    Public Sub MapPressureComesBackFromItsVoltage()
        Dim f = Start()
        For X = 1 To f.Dgv_vMAP.ColumnCount - 1
            ' Column X holds the voltage for pressure (X - 1) * Map_Step.
            f.Dgv_vMAP(X, 0).Value = MapToValtage((X - 1) * Map_Step)
        Next
        ' A voltage midway between those of 60 and 72 interpolates to 66.
        Assert.Equal(66, proReckonMAP((MapToValtage(60) + MapToValtage(72)) / 2))
        ' A voltage above that of 120 still gives 120.
        Assert.Equal(120, proReckonMAP(MapToValtage(120) + 1))
    End Sub

    <Fact>
    Public Sub EctConvertsBothWaysOnFallingVoltages()
        Dim f = Start()
        For X = 1 To f.Dgv_vECT.ColumnCount - 1
            ' Voltages fall as columns rise, so lookups must handle a descending table.
            f.Dgv_vECT(X, 0).Value = EctLowVoltage * (11 - X) / 10
        Next
        Assert.Equal(63, proEct_VoltageToTemp(EctLowVoltage * 0.55F))
        Assert.Equal(120, proEct_TempToVoltage(60))
    End Sub

    <Fact>
    Public Sub AfrFromTheNarrowBandPointOrTheWholeTable()
        Dim f = Start()
        For X = 1 To f.Dgv_vAFR.ColumnCount - 1
            f.Dgv_vAFR(X, 0).Value = (11 - X) * 0.5F
        Next
        ' Column 11 holds the narrow band point used while B_EX_O2S is False.
        f.Dgv_vAFR(11, 0).Value = 0.625F
        B_EX_O2S = False
        Assert.InRange(proAFR_VoltageToDat(20), 17.9F, 18.1F)
        Assert.InRange(proAFR_VoltageToDat(246), 8.9F, 9.1F)
        Assert.Equal(NumberToVoltage(246), RT.vAFR)

        f.Dgv_vAFR(11, 0).Value = 0
        B_EX_O2S = True
        ' The third argument is the decimal precision of the comparison.
        Assert.Equal(14.25F, proAFR_VoltageToDat(640), 3)
        Assert.Equal(3.125F, RT.vAFR)
        ' The default is restored for later tests.
        B_EX_O2S = False

        f.Dgv_vAFR(2, 0).Value = 4.9F
        ' 4.9 in column 2 changes the table that 14.5 is converted through.
        Assert.Equal(3.25F, A_F_To_Voltage(14.5F), 3)
    End Sub

    <Fact>
    Public Sub TimingConversionsGiveTheirCommentsExamples()
        ' 2 ms at divisor 8 gives 125 counts, and 125 counts give back 2 ms.
        Assert.Equal(125, MsToPulseCount(2, 8))
        Assert.Equal(2.0F, PulseCountToMs(125, 8))
        Assert.Equal(60, Second_To_Ms5(1.2F, 4))
        Assert.Equal(1.2F, Ms5_To_Second(60, 4))
        Assert.Equal(3.0F, Ms5_To_Second(10, 64))
    End Sub

End Class
