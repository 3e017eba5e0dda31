Partial Module MainAndSub

    ' ============================================================
    ' 初期設定
    ' ============================================================
    ' 基本テーブル初期値
    Public Sub subInitTBL()

        ' 曜日テーブル
        gstrYOUBI(0) = "日曜日"
        ' The seven names repeat twice, so a start day plus an offset of up to 14 can index this
        ' table directly without wrapping.
        gstrYOUBI(1) = "月曜日"
        gstrYOUBI(2) = "火曜日"
        gstrYOUBI(3) = "水曜日"
        gstrYOUBI(4) = "木曜日"
        gstrYOUBI(5) = "金曜日"
        gstrYOUBI(6) = "土曜日"
        ' Index 7 repeats index 0, so a start index plus an offset reads the right day. For
        ' example, start 6 plus offset 3 gives index 9, the same name as index 2.
        gstrYOUBI(7) = "日曜日"
        gstrYOUBI(8) = "月曜日"
        gstrYOUBI(9) = "火曜日"
        gstrYOUBI(10) = "水曜日"
        gstrYOUBI(11) = "木曜日"
        gstrYOUBI(12) = "金曜日"
        gstrYOUBI(13) = "土曜日"
        gstrYOUBI(14) = "日曜日"

        ' 学年テーブル
        gstrNEN(0) = ""
        ' Index 0 stays blank, so grade numbers start at 1.
        gstrNEN(1) = "１年"
        gstrNEN(2) = "２年"
        gstrNEN(3) = "３年"
        gstrNEN(4) = "４年"
        gstrNEN(5) = "５年"
        gstrNEN(6) = "６年"
        ' Numbering continues across school levels instead of restarting, so one index names both
        ' level and year. Index 16 is the last entry and collects every other case.
        gstrNEN(7) = "中１年"
        gstrNEN(8) = "中２年"
        gstrNEN(9) = "中３年"
        gstrNEN(10) = "高１年"
        gstrNEN(11) = "高２年"
        gstrNEN(12) = "高３年"
        gstrNEN(13) = "高４年"
        gstrNEN(14) = "短１年"
        gstrNEN(15) = "短２年"
        gstrNEN(16) = "ほか"

        ' 学年色テーブル
        glngNENColor(0) = 0
        ' RGB packs the red value into the low byte. RGB(&H0, &H80, &HFF) gives &HFF8000.
        glngNENColor(1) = RGB(&H0, &H80, &HFF)
        ' Entries 3 and 15 hold the same RGB value, and so do entries 6 and 13. Code that tells
        ' grades apart by colour alone cannot separate those pairs.
        glngNENColor(2) = RGB(&HFF, &H0, &H80)
        glngNENColor(3) = RGB(&H0, &H80, &H0)
        glngNENColor(4) = RGB(&H80, &H0, &HFF)
        glngNENColor(5) = RGB(&HFF, &H0, &H0)
        glngNENColor(6) = RGB(&H0, &HC0, &H40)
        glngNENColor(7) = RGB(&H0, &H0, &HFF)
        glngNENColor(8) = RGB(&HC0, &H0, &HC0)
        glngNENColor(9) = RGB(&H0, &HC0, &HC0)
        glngNENColor(10) = RGB(&H80, &H80, &H0)
        glngNENColor(11) = RGB(&H0, &H40, &H0)
        glngNENColor(12) = RGB(&HC0, &H0, &H40)
        glngNENColor(13) = RGB(&H0, &HC0, &H40)
        glngNENColor(14) = RGB(&HFF, &H80, &H0)
        glngNENColor(15) = RGB(&H0, &H80, &H0)
        glngNENColor(16) = RGB(&H80, &H0, &H0)

        ' カラーテーブル
        glngColorTBL(0) = 0
        ' Entries 1 to 16 hold the same values as the grade colours.
        glngColorTBL(1) = RGB(&H0, &H80, &HFF)
        glngColorTBL(2) = RGB(&HFF, &H0, &H80)
        glngColorTBL(3) = RGB(&H0, &H80, &H0)
        glngColorTBL(4) = RGB(&H80, &H0, &HFF)
        glngColorTBL(5) = RGB(&HFF, &H0, &H0)
        glngColorTBL(6) = RGB(&H0, &HC0, &H40)
        glngColorTBL(7) = RGB(&H0, &H0, &HFF)
        glngColorTBL(8) = RGB(&HC0, &H0, &HC0)
        glngColorTBL(9) = RGB(&H0, &HC0, &HC0)
        glngColorTBL(10) = RGB(&H80, &H80, &H0)
        glngColorTBL(11) = RGB(&H0, &H40, &H0)
        glngColorTBL(12) = RGB(&HC0, &H0, &H40)
        glngColorTBL(13) = RGB(&H0, &HC0, &H40)
        glngColorTBL(14) = RGB(&HFF, &H80, &H0)
        glngColorTBL(15) = RGB(&H0, &H80, &H0)
        glngColorTBL(16) = RGB(&H80, &H0, &H0)
        ' Entries 17 to 32 mix decimal and hex arguments. For example, RGB(0, 64, &HFF) gives
        ' &HFF4000: 0 is the low byte, &H40 the middle byte and &HFF the high byte. Entries 27 and
        ' 31 are equal, and so are entries 22 and 29.
        glngColorTBL(17) = RGB(0, 64, &HFF)
        glngColorTBL(18) = RGB(&HFF, 0, 64)
        glngColorTBL(19) = RGB(32, 64, 0)
        glngColorTBL(20) = RGB(64, 0, &HFF)
        glngColorTBL(21) = RGB(64, 0, 0)
        glngColorTBL(22) = RGB(0, &HC0, 32)
        glngColorTBL(23) = RGB(0, 0, 64)
        glngColorTBL(24) = RGB(64, 0, 64)
        glngColorTBL(25) = RGB(0, 64, 64)
        glngColorTBL(26) = RGB(64, 64, 0)
        glngColorTBL(27) = RGB(0, 32, 0)
        glngColorTBL(28) = RGB(&HC0, 0, 32)
        glngColorTBL(29) = RGB(0, &HC0, 32)
        glngColorTBL(30) = RGB(&HFF, 64, 0)
        glngColorTBL(31) = RGB(0, 32, 0)
        glngColorTBL(32) = RGB(32, 0, 0)

        ' Six full-width spaces, one position per school type. Mid replaces single characters in
        ' place, so the string stays six long and a type whose setting is not 1 keeps its blank.
        gstrGakkoFLG = "　　　　　　"
        ' GetSetting returns a string and falls back to 0 when the key is absent, so an unsaved
        ' type stays blank. With only SYOU and KOUK at 1, the flag becomes 小, blank, 高, then three
        ' blanks. Position 6 is never written here.
        If GetSetting(gconstRegName, "USER", "SYOU", 0) = 1 Then Mid(gstrGakkoFLG, 1, 1) = "小"
        If GetSetting(gconstRegName, "USER", "TYUU", 0) = 1 Then Mid(gstrGakkoFLG, 2, 1) = "中"
        If GetSetting(gconstRegName, "USER", "KOUK", 0) = 1 Then Mid(gstrGakkoFLG, 3, 1) = "高"
        If GetSetting(gconstRegName, "USER", "TANK", 0) = 1 Then Mid(gstrGakkoFLG, 4, 1) = "短"
        If GetSetting(gconstRegName, "USER", "DAIG", 0) = 1 Then Mid(gstrGakkoFLG, 5, 1) = "大"

        ' クラステーブル
        gintClass = 0
        ' ReDim without Preserve throws away any data already loaded. A count of 0 gives slots 0
        ' and 1.
        ReDim Class_Renamed(gintClass + 1)

        ' 講座テーブル
        gintLesson = 0
        ' Each table follows the class pattern: the count is reset to 0 and the array is rebuilt
        ' with slots 0 and 1, discarding any previous contents.
        ReDim Lesson(gintLesson + 1)

        ' 教室テーブル
        gintRoom = 0
        ReDim Room(gintRoom + 1)

        ' 先生テーブル
        gintTeach = 0
        ReDim Teach(gintTeach + 1)
        ' ReDim leaves the string fields of new elements as Nothing. Slot 0 is set to empty
        ' strings so its names read as text.
        Teach(0).strName = ""
        ' These assignments must come after the ReDim above, because the ReDim creates fresh
        ' elements and would wipe anything set earlier.
        Teach(0).strName1 = ""
        Teach(0).strName2 = ""

        ' 授業テーブル
        gintJyugyo = 0
        ReDim JUGYO(gintJyugyo + 1)

        ' 授業選択テーブル
        gintSJyugyo = 0
        ReDim Sentaku(gintSJyugyo + 1)

        ' 残りコマテーブル
        ReDim NOKORI(1)

        ' クラス入り数テーブル
        ReDim InClass(gintClass + 1)
        ' These placement tables are sized from the counts just reset to 0, so they must stay
        ' after those resets. Each ends with two slots, and each paired second table matches its
        ' first in size.
        ReDim InRoom(gintRoom + 1)
        ReDim InLesson(gintLesson + 1)
        ReDim InTeach(gintTeach + 1)
        ReDim InClass2(gintClass + 1)
        ReDim InRoom2(gintRoom + 1)
        ReDim InLesson2(gintLesson + 1)
        ReDim InTeach2(gintTeach + 1)

        ' 数字表示テーブル
        gstrNumNM(0) = "０"
        ' Entries 10 to 19 start with a half-width 1 followed by a full-width digit, while 20 to
        ' 26 use two full-width digits. Indexes 0 to 26 match the Roman and letter tables below.
        gstrNumNM(1) = "１"
        gstrNumNM(2) = "２"
        gstrNumNM(3) = "３"
        gstrNumNM(4) = "４"
        gstrNumNM(5) = "５"
        gstrNumNM(6) = "６"
        gstrNumNM(7) = "７"
        gstrNumNM(8) = "８"
        gstrNumNM(9) = "９"
        gstrNumNM(10) = "1０"
        gstrNumNM(11) = "1１"
        gstrNumNM(12) = "1２"
        gstrNumNM(13) = "1３"
        gstrNumNM(14) = "1４"
        gstrNumNM(15) = "1５"
        gstrNumNM(16) = "1６"
        gstrNumNM(17) = "1７"
        gstrNumNM(18) = "1８"
        gstrNumNM(19) = "1９"
        gstrNumNM(20) = "２０"
        gstrNumNM(21) = "２１"
        gstrNumNM(22) = "２２"
        gstrNumNM(23) = "２３"
        gstrNumNM(24) = "２４"
        gstrNumNM(25) = "２５"
        gstrNumNM(26) = "２６"
        gstrNumGN(0) = "０"
        ' From 11 on, each numeral joins Ⅹ marks with the single numerals. For example, 23 is two
        ' Ⅹ plus Ⅲ. Index 0 holds a full-width zero, not a blank.
        gstrNumGN(1) = "Ⅰ"
        gstrNumGN(2) = "Ⅱ"
        gstrNumGN(3) = "Ⅲ"
        gstrNumGN(4) = "Ⅳ"
        gstrNumGN(5) = "Ⅴ"
        gstrNumGN(6) = "Ⅵ"
        gstrNumGN(7) = "Ⅶ"
        gstrNumGN(8) = "Ⅷ"
        gstrNumGN(9) = "Ⅸ"
        gstrNumGN(10) = "Ⅹ"
        gstrNumGN(11) = "ⅩⅠ"
        gstrNumGN(12) = "ⅩⅡ"
        gstrNumGN(13) = "ⅩⅢ"
        gstrNumGN(14) = "ⅩⅣ"
        gstrNumGN(15) = "ⅩⅤ"
        gstrNumGN(16) = "ⅩⅥ"
        gstrNumGN(17) = "ⅩⅦ"
        gstrNumGN(18) = "ⅩⅧ"
        gstrNumGN(19) = "ⅩⅨ"
        gstrNumGN(20) = "ⅩⅩ"
        gstrNumGN(21) = "ⅩⅩⅠ"
        gstrNumGN(22) = "ⅩⅩⅡ"
        gstrNumGN(23) = "ⅩⅩⅢ"
        gstrNumGN(24) = "ⅩⅩⅣ"
        gstrNumGN(25) = "ⅩⅩⅤ"
        gstrNumGN(26) = "ⅩⅩⅥ"
        ' Index 0 is a full-width space, so a zero shows as a blank rather than a letter.
        gstrNumAB(0) = "　"
        ' Letters Ａ to Ｚ take indexes 1 to 26, so a value maps straight to its letter. For
        ' example, 3 gives Ｃ.
        gstrNumAB(1) = "Ａ"
        gstrNumAB(2) = "Ｂ"
        gstrNumAB(3) = "Ｃ"
        gstrNumAB(4) = "Ｄ"
        gstrNumAB(5) = "Ｅ"
        gstrNumAB(6) = "Ｆ"
        gstrNumAB(7) = "Ｇ"
        gstrNumAB(8) = "Ｈ"
        gstrNumAB(9) = "Ｉ"
        gstrNumAB(10) = "Ｊ"
        gstrNumAB(11) = "Ｋ"
        gstrNumAB(12) = "Ｌ"
        gstrNumAB(13) = "Ｍ"
        gstrNumAB(14) = "Ｎ"
        gstrNumAB(15) = "Ｏ"
        gstrNumAB(16) = "Ｐ"
        gstrNumAB(17) = "Ｑ"
        gstrNumAB(18) = "Ｒ"
        gstrNumAB(19) = "Ｓ"
        gstrNumAB(20) = "Ｔ"
        gstrNumAB(21) = "Ｕ"
        gstrNumAB(22) = "Ｖ"
        gstrNumAB(23) = "Ｗ"
        gstrNumAB(24) = "Ｘ"
        gstrNumAB(25) = "Ｙ"
        gstrNumAB(26) = "Ｚ"

        ' These run-state flags and counters are cleared on every call, so calling subInitTBL
        ' again resets them as well as the tables.
        gflgDO = 0
        gintCHUDAN = 0
        gintUpdateFlg = 0

        TenaFLG = 1

        ' 拡大率
        ViewXpC = GetSetting(gconstRegName, "SIZE", "ViewXpC", 0)
        ' Each view has an X and a Y pair read from the SIZE section. A missing key gives 0, and
        ' the string from GetSetting is converted to the variable's type on assignment.
        ViewXFC = GetSetting(gconstRegName, "SIZE", "ViewXFC", 0)
        ViewXpC2 = GetSetting(gconstRegName, "SIZE", "ViewXpC2", 0)
        ViewXFC2 = GetSetting(gconstRegName, "SIZE", "ViewXFC2", 0)
        ViewXpR = GetSetting(gconstRegName, "SIZE", "ViewXpR", 0)
        ViewXFR = GetSetting(gconstRegName, "SIZE", "ViewXFR", 0)
        ViewXpL = GetSetting(gconstRegName, "SIZE", "ViewXpL", 0)
        ViewXFL = GetSetting(gconstRegName, "SIZE", "ViewXFL", 0)
        ViewXpT = GetSetting(gconstRegName, "SIZE", "ViewXpT", 0)
        ViewXFT = GetSetting(gconstRegName, "SIZE", "ViewXFT", 0)
        ViewXpT2 = GetSetting(gconstRegName, "SIZE", "ViewXpT2", 0)
        ViewXFT2 = GetSetting(gconstRegName, "SIZE", "ViewXFT2", 0)
        ViewXpTV = GetSetting(gconstRegName, "SIZE", "ViewXpTV", 0)
        ViewXFTV = GetSetting(gconstRegName, "SIZE", "ViewXFTV", 0)
        ViewYpC = GetSetting(gconstRegName, "SIZE", "ViewYpC", 0)
        ViewYFC = GetSetting(gconstRegName, "SIZE", "ViewYFC", 0)
        ViewYpC2 = GetSetting(gconstRegName, "SIZE", "ViewYpC2", 0)
        ViewYFC2 = GetSetting(gconstRegName, "SIZE", "ViewYFC2", 0)
        ViewYpR = GetSetting(gconstRegName, "SIZE", "ViewYpR", 0)
        ViewYFR = GetSetting(gconstRegName, "SIZE", "ViewYFR", 0)
        ViewYpL = GetSetting(gconstRegName, "SIZE", "ViewYpL", 0)
        ViewYFL = GetSetting(gconstRegName, "SIZE", "ViewYFL", 0)
        ViewYpT = GetSetting(gconstRegName, "SIZE", "ViewYpT", 0)
        ViewYFT = GetSetting(gconstRegName, "SIZE", "ViewYFT", 0)
        ViewYpT2 = GetSetting(gconstRegName, "SIZE", "ViewYpT2", 0)
        ViewYFT2 = GetSetting(gconstRegName, "SIZE", "ViewYFT2", 0)
        ViewYpTV = GetSetting(gconstRegName, "SIZE", "ViewYpTV", 0)
        ViewYFTV = GetSetting(gconstRegName, "SIZE", "ViewYFTV", 0)
        ' The picture size is the only SIZE setting with non-zero defaults: 3980 and 2720 when
        ' nothing has been saved.
        ViewSXPic = GetSetting(gconstRegName, "SIZE", "ViewSXPic", 3980)
        ViewSYPic = GetSetting(gconstRegName, "SIZE", "ViewSYPic", 2720)

        ' オビタイプ
        gintObiStart = GetSetting(gconstRegName, "OBI", "Start", 1)
        ' With no saved OBI values, the start is 1, the day count 5 and the hour count 6.
        gintObiDay = GetSetting(gconstRegName, "OBI", "Day", 5)
        gintObiHour = GetSetting(gconstRegName, "OBI", "Hour", 6)

        ' The numbering loop below reads gintKihon.iNM, so these calls must stay ahead of it.
        gintKihon.Initialize()
        gintMASK.Initialize()

        ' データ作成
        prin.gintObiMax = 0
        ' Numbers every slot whose iNM is above 0 in order, day by day and then hour by hour. If
        ' day 1 hours 1 and 2 and day 2 hour 1 are used, they get 1, 2, 3 and gintObiMax ends at
        ' 3. Slots at 0 or below are not written. With gintDay or gintHour at 0 the loop does not
        ' run and gintObiMax stays 0.
        For i As Short = 1 To gintDay
            For j As Short = 1 To gintHour
                If gintKihon.iNM(i, j) > 0 Then
                    prin.gintObiMax = prin.gintObiMax + 1
                    prin.gintobiNum(i, j) = prin.gintObiMax
                End If
            Next j
        Next i

        ' 前段時間割（START）と開始曜日
        gintObiFD(1) = GetSetting(gconstRegName, "OBI", "FD1", 0)
        ' Six front entries are read, each as a day, an hour and a text. The text comes from keys
        ' named FJ, not FL, and slot 0 of each array is not touched.
        gintObiFH(1) = GetSetting(gconstRegName, "OBI", "FH1", 0)
        gstrObiFL(1) = GetSetting(gconstRegName, "OBI", "FJ1", "")
        gintObiFD(2) = GetSetting(gconstRegName, "OBI", "FD2", 0)
        gintObiFH(2) = GetSetting(gconstRegName, "OBI", "FH2", 0)
        gstrObiFL(2) = GetSetting(gconstRegName, "OBI", "FJ2", "")
        gintObiFD(3) = GetSetting(gconstRegName, "OBI", "FD3", 0)
        gintObiFH(3) = GetSetting(gconstRegName, "OBI", "FH3", 0)
        gstrObiFL(3) = GetSetting(gconstRegName, "OBI", "FJ3", "")
        gintObiFD(4) = GetSetting(gconstRegName, "OBI", "FD4", 0)
        gintObiFH(4) = GetSetting(gconstRegName, "OBI", "FH4", 0)
        gstrObiFL(4) = GetSetting(gconstRegName, "OBI", "FJ4", "")
        gintObiFD(5) = GetSetting(gconstRegName, "OBI", "FD5", 0)
        gintObiFH(5) = GetSetting(gconstRegName, "OBI", "FH5", 0)
        gstrObiFL(5) = GetSetting(gconstRegName, "OBI", "FJ5", "")
        gintObiFD(6) = GetSetting(gconstRegName, "OBI", "FD6", 0)
        gintObiFH(6) = GetSetting(gconstRegName, "OBI", "FH6", 0)
        gstrObiFL(6) = GetSetting(gconstRegName, "OBI", "FJ6", "")

        ' 後段時間割（終わり）
        gintObiGD(1) = GetSetting(gconstRegName, "OBI", "GD1", 0)
        ' The six back entries carry only a day and a text, read from GD and GJ keys. They have no
        ' hour value.
        gstrObiGL(1) = GetSetting(gconstRegName, "OBI", "GJ1", "")
        gintObiGD(2) = GetSetting(gconstRegName, "OBI", "GD2", 0)
        gstrObiGL(2) = GetSetting(gconstRegName, "OBI", "GJ2", "")
        gintObiGD(3) = GetSetting(gconstRegName, "OBI", "GD3", 0)
        gstrObiGL(3) = GetSetting(gconstRegName, "OBI", "GJ3", "")
        gintObiGD(4) = GetSetting(gconstRegName, "OBI", "GD4", 0)
        gstrObiGL(4) = GetSetting(gconstRegName, "OBI", "GJ4", "")
        gintObiGD(5) = GetSetting(gconstRegName, "OBI", "GD5", 0)
        gstrObiGL(5) = GetSetting(gconstRegName, "OBI", "GJ5", "")
        gintObiGD(6) = GetSetting(gconstRegName, "OBI", "GD6", 0)
        gstrObiGL(6) = GetSetting(gconstRegName, "OBI", "GJ6", "")

        ' All four MojFLG flags start at 0.
        MojFLGC = 0
        MojFLGR = 0
        MojFLGL = 0
        MojFLGT = 0

        ' This count starts at -1, unlike the other counters here, which start at 0.
        gintNOKORISJ = -1

        ' プリントエラーメッセージ
        prin.printErr = "印刷の際にプリンタでエラーが発生しました。エラーを解除してから再試行してください"
        ' The three print messages are stored on prin so the print routines can show them.
        prin.printEnd = "ファイルへの出力が終了しました"
        prin.printErr2 = "ファイルの処理でエラーが発生しました。出力を中止します"

        ' プリント情報
        gintFRAME = GetSetting(gconstRegName, "Print" & gstrPrtReg, "FRAME", 0)
        ' The section name joins "Print" with gstrPrtReg, so each value of gstrPrtReg reads its
        ' own group of settings. gstrPrtReg must therefore be set before this routine runs. Each
        ' value defaults to 0.
        prin.gintSenflg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "Senflg", 0)
        prin.gintSenClsflg = GetSetting(gconstRegName, "Print" & gstrPrtReg, "SenClsflg", 0)
    End Sub

End Module
