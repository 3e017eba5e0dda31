' Puts the option globals into an off state. Check flags, masks and related switches are zeroed,
' and limit values are made non-positive. Several other options are instead reread from the
' registry section "OPTION" plus gstrOptReg, so their stored values are kept.
Imports VB = Microsoft.VisualBasic

Partial Module MainAndSub

#Region "オプション"


    Public Sub subGetOptOFF()

        ' GetSetting gets the current global as its default, so a missing registry key leaves the
        ' value unchanged rather than resetting it.
        gintSIKO = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "SIKO", gintSIKO) ''131123
        gintONAJI = 0                                       ''同一禁止項目チェック無
        gintONAJIJS = 0 ''2014.08.22                                     ''同一禁止項目チェック無
        gintONAJIJSEN = 0                                   ''2014.08.22            ''同一禁止項目チェック無
        gintABC = 0                             ''2015.10.06 INSERT  ''F1と強い先生とでABCプリント・非表示
        gintNoTndm = 0
        ' Subtracting the absolute value keeps the magnitude but forces a non-positive sign; for
        ' example 3 and -3 both become -3, so the count survives while the option reads as unset.
        gintOPTMAX = 0 - Math.Abs(gintOPTMAX)               ''最大時間数指定なし
        gintOPTREN = 0 - Math.Abs(gintOPTREN)               ''連続時間数指定なし
        gintOPTRENBRK = 0                                   ''連続時間数中の休憩
        gintOPT1JKN = 0 - Math.Abs(gintOPT1JKN)
        'gintOPTMINだけ上書きがあるのでここでは変更しない 2018/05/25
        gintOPT1JKI = 0 - Math.Abs(gintOPT1JKI)             ''１時間の授業にな様式を行わない
        gintOPTGOZEN = 0
        gintTCLSRen = 0                                     ''【'05/03/11】同じ先生の場合の２０分休憩の判定をやめる
        gintOPTYOKO = 0
        gintMASK = fstriNMExpand("0")                       ''使用学事マスク解除
        gintTeachMASK = 0 ''2014.11.16
        gintSMASK = 0
        gintOBIFLG = 0 - Math.Abs(gintOBIFLG)
        gintNIDOBI = 0
        ' Push-out settings are restored, not cleared.
        gintOSIDASI = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "OSIDASI", gintOSIDASI) ''131123

        gintOSIDASIRoom = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "OSIDASIR", gintOSIDASIRoom) ''131123

        ''2007/07/31 INSERT START
        gintTEIAN = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "TEIAN", gintTEIAN)  ''提案対応
        ''2007/07/31 INSERT END

        ''2008/12/26 INSERT START 触れないと数字が真で再出力されない
        gintOPTCHO = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "OPTCHOU", gintOPTCHO)
        ''2008/12/26 INSERT END

        ''2009/01/10 INSERT START 2009/01/19 改
        gintTryLIMIT = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "OPTTRYLIMIT", gintTryLIMIT)
        ''2009/01/10 INSERT END

        gstrOptionSettei = GetSetting("nordaLixT", "OPTION" & gstrOptReg, "SetteiName", "全解除")

    End Sub

#End Region


End Module
