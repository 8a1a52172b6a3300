' Applies fonts to the main form's menus, toolbars and panels. ResFont walks FrmMain and gives
' most controls a plain font, while title-style group boxes and one label go through
' proTitleTextFont so they also get the label colour.
Partial Module Initialise_Res

#Region "被 Initialise 子过程调用"

    ''' <summary>
    ''' The parameter is late bound, so any control exposing Font and ForeColor works; one without
    ''' them fails only at run time.
    ''' </summary>
    Public Sub proTitleTextFont(obj As Object)
        obj.Font = Font_Txt
        obj.ForeColor = FontColor_lbl
    End Sub

    Sub ResFont()

        With FrmMain

            .MenuStrip.Font = FontMain

            .MenuFile.Font = FontMain
            .MenuData.Font = FontMain
            .MenuCom.Font = FontMain
            .menuStudyTPS.Font = FontMain
            .menuHelp.Font = FontMain

            .tspMain.Font = FontMain
            ' The function toolbar alone takes FontTool instead of FontMain.
            .tspFunction.Font = FontTool

            .tspNumber.Font = FontMain

            proTitleTextFont(.grp_vEct)
            proTitleTextFont(.grpMapMotor)
            proTitleTextFont(.grpEctMotor)
            proTitleTextFont(.grpIatInj)
            proTitleTextFont(.grpExAdj)

            proTitleTextFont(.grp_vAFR)

            proTitleTextFont(.lblSpare)


            proTitleTextFont(.grp_vIat)
            proTitleTextFont(.grp_vMap)

            proTitleTextFont(.grpIdleLimit)

            proTitleTextFont(.grpOther)

            .GroupBoxInfo.Font = FontMain

            .GroupBoxAFR.Font = FontMain_BB

            .GroupBoxVoltage.Font = FontMain

            .GroupBoxSetup.Font = FontMain

        End With

    End Sub

#End Region
End Module
