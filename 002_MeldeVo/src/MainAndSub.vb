' Startup and registry handling for the timetable tool. Main works out the font ratio, has
' fiRegCheck pick the registry application name and load user data and options, runs subMainStart
' to load images and tables and open any file named on the command line, then runs the MDI form
' mdi2010. The recently used files live under the "Recent" section: a "Num" count plus keys "1" to
' Num, newest first. subPutRecentFiles, RegSort and subGetRecentFiles keep that list and its copy
' in the File menu, which starts at menu position 8, in step.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft
Partial Module MainAndSub
    Public gstrUserID As String
    Public gstrUserName As String
    Public gstrUserCName As String

    Public TranTBL() As Integer
    '成績処理用のコードデータベース
    Public gstrCSVReg As String    '成績処理用ファイルパス・レジストリ
    Public gstrPrtReg As String
    Public gstrLastFile As String

    '先生用表示順
    '名前
    Public gintSTANI As Short
    Public gstrSNAME As String
    Public gintSansyo As Short
    Public gintSNameSS As Short
    Public gintSNameSFlg As Short
    Public gintSNameNFlg As Short

    '授業名
    Public gintJTANI As Short
    Public gstrSJNAME As String
    Public gintJNameJJ As Short
    Public gintJNameSFlg As Short
    Public gintJNameNFlg As Short

    '教室名
    Public gintKTANI As Short
    Public gstrKJNAME As String
    Public gintKNameJJ As Short
    Public gintKNameSFlg As Short
    Public gintKNameNFlg As Short
    Public Sub Main()

        'デフォルトの解像度を計算して求めておく
        GSngSysFntHRatio = 12.0! / System.Drawing.SystemFonts.DefaultFont.Height
        'ヘルプファイル名をレジストリから読み込む
        GstrNameOfHelpP = GetSetting(gconstRegName, "USER", "NameOfHelp")

        If fiRegCheck() = 0 Then
            MsgBox("ユーザー登録が正しく行われていません。再度ｾｯﾄｱｯﾌﾟを行ってください。", MsgBoxStyle.Critical, "イデアのＡＩ時間割 帯スライドツール　エラーメッセージ")
            End
        End If
        ' Command() passes the raw argument text, including any surrounding double quotes, which
        ' subMainStart strips.
        subMainStart(Command())
        ' Run blocks until mdi2010 closes, so the program ends when the main form does.
        System.Windows.Forms.Application.Run(mdi2010)
    End Sub

    ''' <summary>
    ''' The start behind the registration check: resources, tables, then the timetable named on
    ''' the command line (strCommand) when there is one.
    ''' </summary>
    Public Sub subMainStart(ByVal strCommand As String)
        SetMousePtr(gintMOUSE_HOURGLASS)
        Dim strFileName As String
        'ｱﾌﾟﾘｹｰｼｮﾝのパス取得
        On Error Resume Next ' レジストリに登録されていなければ、
        ' The On Error Resume Next above covers the rest of this sub, so a failed read or a
        ' missing resource just skips that statement. Without a stored path the current directory
        ' is used, and a trailing backslash is added so that file names can be appended directly.
        gstrAplPath = GetSetting(gconstRegName, "USER", "AplPath", CurDir)
        If VB.Right(gstrAplPath, 1) <> "\" Then gstrAplPath = gstrAplPath & "\"

        'ＡＩＯＢ用
        Dim I As Short
        ' Loads the 64 resources New_Mark_0 to New_Mark_63 into ClsO at the matching index.
        For I = 0 To 63

            ClsO(I) = My.Resources.ResourceManager.GetObject("New_Mark_" & I.ToString)
        Next I

        '定型文の表示用
        For I = 0 To 7
            'general2.vbでは、2000になっていても画面には１から表示するため
            WorkBMP(I) = My.Resources.ResourceManager.GetObject("i2000m" & (I + 1).ToString)
            WorkBMP2(I) = My.Resources.ResourceManager.GetObject("i2000n" & (I + 1).ToString)
        Next

        gintPrinter = True
        subInitTBL() '共通コードテーブル初期化

        '表示処理順入れ替えのためのイベント設計
        System.Windows.Forms.Application.DoEvents()

        'コマンドパラメータを見てファイルの指名がなければ
        'メインフォームを表示する
        If Trim(strCommand) <> "" Then
            ' A quoted argument is cleaned in three steps, for example "C:\a b.ide" with quotes:
            ' the leading quote becomes a space, the trailing quote is cut, and the final Trim
            ' removes the space, leaving C:\a b.ide.
            strFileName = Trim(strCommand)
            '一旦”がついていれば取る
            If VB.Left(strFileName, 1) = Chr(34) Then Mid(strFileName, 1, 1) = " "
            If VB.Right(strFileName, 1) = Chr(34) Then strFileName = VB.Left(strFileName, Len(strFileName) - 1)
            strFileName = Trim(strFileName) '前後のスペースは取る
            ' A path that does not exist is ignored without a message, and the tool starts with no
            ' file.
            If FileExists(strFileName) Then '存在する時

                ' Fills gstrDataPathName and gstrDataFileName, while gstrDESTPATH keeps the whole
                ' path for the loaders.
                SeparatePathAndFile(Trim(strFileName), gstrDataPathName, gstrDataFileName)
                '直接ファイルを指定して始めるとき
                gstrDESTPATH = Trim(strFileName)
                SetMousePtr(gintMOUSE_HOURGLASS)

                ' Only the last three characters are compared, case-insensitively, so both a.ide
                ' and a.IDE take the funGetIdeFile branch.
                If LCase(VB.Right(Trim(gstrDataFileName), 3)) = "ide" Then
                    If funGetIdeFile(gstrDESTPATH) = 0 Then
                        mdi2010.Text = "イデアのＡＩ時間割  帯スライドツール " & gstrDataFileName
                    Else
                        mdi2010.Text = "イデアのＡＩ時間割  帯スライドツール " & gstrDataFileName & "（エラー）"
                        gstrDESTPATH = ""
                    End If
                Else
                    ' When subGetiddFILE returns 0, the last character of the file name is
                    ' overwritten with "e", so x.idd is shown as x.ide and a later save uses the
                    ' new format.
                    If subGetiddFILE(gstrDESTPATH, "HCLTSJ") = 0 Then
                        'もしファイルが壊れていたときファイル名を無効にする
                        Mid(gstrDataFileName, Len(gstrDataFileName), 1) = "e"
                        mdi2010.Text = "イデアのＡＩ時間割  帯スライドツール " & gstrDataFileName
                        MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", MsgBoxStyle.OkOnly, "確認")
                    End If
                    ' Marks the data as changed after any load through subGetiddFILE, whatever it
                    ' returned.
                    gintUpdateFlg = 1
                End If
                SetMousePtr(gintMOUSE_DEFAULT)
                ' gstrDESTPATH is cleared only by a failed .ide load, so that case drops the file
                ' name and skips opening the report form.
                If gstrDESTPATH = "" Then
                    gstrDataFileName = ""
                Else
                    mdi2010.Text = "イデアのＡＩ時間割  帯スライドツール " & gstrDataFileName
                    frmAutoReport.Show()
                    ' The report form is painted at once with Nothing as its argument, before
                    ' gintModeFLG and the menus are set.
                    frmAutoReport.frmAutoReport_Paint(Nothing)
                    gintModeFLG = 2 '三層化    appendbutton
                    subMenuSET()
                End If
            End If
        End If

        If Trim(strCommand) = "" Then
        End If
        ' Runs whether or not a file was opened.
        subGetReg(0)
        CURico = My.Resources._2004point3
        ' Builds the custom cursor CurBring from the handle of the _2004point3 icon resource.
        CurBring = New Cursor(CURico.Handle)
        SetMousePtr(gintMOUSE_DEFAULT)
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Removes recent entry Index from the registry and closes the gap by moving later keys down
    ''' one. For example, with Index 2 and Num 4, key 2 is deleted, keys 3 and 4 are copied to 2 and
    ''' 3, key 4 is deleted and Num becomes 3. Index 0 only clears the menu. Either way
    ''' subGetRecentFiles then rebuilds the menu items.
    ''' </summary>
    Public Sub RegSort(ByVal Index As Short)
        Dim Max As Integer
        Dim i As Integer

        If Index <> 0 Then
            'レジストリ削除
            DeleteSetting(gconstRegName, "Recent", CStr(Index))
            Max = GetSetting(gconstRegName, "Recent", "Num") 'レジストリエントリ数取得

            If Index < Max Then
                Dim lpItem As String

                For i = Index + 1 To Max
                    lpItem = GetSetting(gconstRegName, "Recent", CStr(i))
                    SaveSetting(gconstRegName, "Recent", CStr(i - 1), lpItem)
                Next
            End If

            ' After the shift the highest key duplicates key Max-1, so it is deleted. When Index
            ' equals Max, that key was already deleted above.
            If Max <> 1 Then
                If Index <> Max Then
                    DeleteSetting(gconstRegName, "Recent", CStr(Max))
                End If
            End If

            SaveSetting(gconstRegName, "Recent", "Num", CStr(Max - 1))

            ' Removes the Max recent items counted before the deletion, which sit from menu
            ' position 8 onward.
            For i = 1 To Max
                mdi2010.menuFile.DropDownItems.RemoveAt(8)
            Next
        Else
            ' The upper bound is taken once, so this removes Count-9 items at position 8 and
            ' leaves the first eight items and the last one.
            For i = 8 To mdi2010.menuFile.DropDownItems.Count - 2

                mdi2010.menuFile.DropDownItems.RemoveAt(8)
            Next i
        End If

        subGetRecentFiles()
    End Sub

    'レジストリから前回アクセスしたドキュメントファイルのパスを抜き出す
    '（ファイルメニューのＩｆを表示するため）
    Public Sub subGetRecentFiles()

        On Error Resume Next
        ' Errors are skipped here, so a missing or non-numeric count is treated as zero or leaves
        ' the previous value.
        giRecentNumber = GetSetting(gconstRegName, "Recent", "Num", CStr(0))
        If giRecentNumber = 0 Then Exit Sub '一つもないときは終わる

        For I As Short = 1 To giRecentNumber
            Dim strBuf As String
            strBuf = GetSetting(gconstRegName, "Recent", Trim(Str(I)), "")

            mdi2010.menuFile.DropDownItems.Insert(I + 7, New ToolStripMenuItem(strBuf))

            mdi2010.menuFile.DropDownItems(I + 7).MergeIndex = I
            mdi2010.menuFile.DropDownItems(I + 7).Name = "MRecent" & I.ToString

            ' Removing the handler before adding it keeps repeated rebuilds from attaching a
            ' second Click handler to the same item.
            RemoveHandler mdi2010.menuFile.DropDownItems(I + 7).Click, AddressOf mdi2010.MRecent_Click
            AddHandler mdi2010.menuFile.DropDownItems(I + 7).Click, AddressOf mdi2010.MRecent_Click
        Next

        ' The KeyUp handler on the drop-down is re-attached in the same remove-then-add way.
        RemoveHandler mdi2010.menuFile.DropDown.KeyUp, AddressOf mdi2010.MRecent_Keydown
        AddHandler mdi2010.menuFile.DropDown.KeyUp, AddressOf mdi2010.MRecent_Keydown

        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Puts sAddFile at the top of the recent list and pushes the other entries down by one. An
    ''' empty name changes nothing.
    ''' </summary>
    Sub subPutRecentFiles(ByRef sAddFile As String)
        '現在のパラメータをレジストリにセット
        'こんなサブルーチンを書くくらいならばレジストリに全部セットする方法に変えればよいね！

        Dim strOLD As String
        Dim i As Short

        giRecentNumber = GetSetting(gconstRegName, "Recent", "Num", CStr(0))
        'NullNumberだとExit Subだけど追加できるように
        If sAddFile = "" Then Exit Sub '追加するファイルが無いときは何もしない

        '正規化されているかどうか不明だからとりあえず新しいのから並べ変え
        strOLD = sAddFile
        ' Each slot gets the value carried from the slot above. The loop stops early when the
        ' added file is found, because moving it to the top has already closed its old place. For
        ' example, [A,B,C] plus B gives [B,A,C], with Num still 3.
        For i = 1 To giRecentNumber
            Dim lpItem As String
            lpItem = GetSetting(gconstRegName, "Recent", Trim(Str(i)), "")
            SaveSetting(gconstRegName, "Recent", Trim(Str(i)), strOLD)
            If lpItem = sAddFile Then Exit Sub
            ' An empty slot takes the carried item, and the loop stops there.
            If lpItem = "" Then Exit Sub
            strOLD = lpItem
        Next i

        ' With an empty list, key 1 and Num are set to 1 here, and the code below writes the same
        ' values again.
        If giRecentNumber = 0 Then


            SaveSetting(gconstRegName, "Recent", Trim(Str(1)), strOLD)
            SaveSetting(gconstRegName, "Recent", "Num", CStr(1))

        End If

        ' After a full pass, strOLD holds the former last entry, which is appended at Num+1. For
        ' example, [A,B,C] plus D gives [D,A,B,C] and Num 4, and the list has no size limit.
        giRecentNumber = giRecentNumber + 1

        SaveSetting(gconstRegName, "Recent", Trim(Str(giRecentNumber)), strOLD)
        SaveSetting(gconstRegName, "Recent", "Num", CStr(giRecentNumber))

    End Sub

    '日付、ユーザ名などSetupで登録された情報でReg上おかしなことがないかをチェック
    Public Function fiRegCheck() As Short
        ' Tries the registry application names in a fixed order and keeps the first one that has a
        ' non-empty USER\NAME. If none matches, gconstRegName stays at the last one tried. It then
        ' reads the user data and the options under that name into globals. The program ends here
        ' when no USER\ID is found. The value returned is iErr.
        Dim iErr As Short
        iErr = 0

        'まずは2019版の標準の設定から始える
        '2019版でエラーならば１つ前の設定で始めるこの場合のあまりというのはいいのかな？

        On Error Resume Next
        gconstRegName = "nordalix"
        gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        ' getupDate is called after each name that has no user name, before the next name is
        ' tried.
        If gstrUserName = "" Then getupDate()

        '2018版
        If gstrUserName = "" Then
            gconstRegName = "norronix2018"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        '2017版
        If gstrUserName = "" Then
            gconstRegName = "norronix2017"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        '2016版
        If gstrUserName = "" Then
            gconstRegName = "norronix2016"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        '2015版
        If gstrUserName = "" Then
            gconstRegName = "norronix2015"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        '2014版
        If gstrUserName = "" Then
            gconstRegName = "norronix2014"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        '特別購入者用
        '2019版
        If gstrUserName = "" Then
            gconstRegName = "nordalixL03"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        If gstrUserName = "" Then
            gconstRegName = "nordalixL06"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        If gstrUserName = "" Then
            gconstRegName = "nordalixL09"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        If gstrUserName = "" Then
            gconstRegName = "nordalixL01"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        If gstrUserName = "" Then
            gconstRegName = "nordalixT"
            gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        End If
        If gstrUserName = "" Then getupDate()

        ' The CNAME value falls back to the user name when the registry has none.
        gstrUserCName = GetSetting(gconstRegName, "USER", "CNAME", gstrUserName) '会社名
        gstrUserID = GetSetting(gconstRegName, "USER", "ID", "")

        'Reg上のプリンタアクセスコード(ただし０の場合は与えていない)
        gstrPrtReg = GetSetting(gconstRegName, "USER", "gstrPrtReg", "0")
        ' End stops the whole program here, so no later startup step runs without a user ID.
        If gstrUserID = "" Then
            MsgBox("セットアップの情報が見つかりません。再セットアップを行ってください。", MsgBoxStyle.OkOnly, "イデアのAI時間割")
            End
        End If

        If iErr = 0 Or iErr = 1 Then
            iErr = 1
        End If

        ' Each option has a default for when its key is missing. Under Resume Next, a value that
        ' cannot be converted leaves the global unchanged.
        gintSIKO = GetSetting(gconstRegName, "OPTION", "SIKO", CStr(4))
        gintABC = GetSetting(gconstRegName, "OPTION", "ABC", CStr(0))
        gintONAJI = GetSetting(gconstRegName, "OPTION", "ONAJI", CStr(1))
        gintOPTMAX = GetSetting(gconstRegName, "OPTION", "OPTMAX", CStr(-5))
        gintOPTREN = GetSetting(gconstRegName, "OPTION", "OPTREN", CStr(-4))
        gintOPTGOZEN = GetSetting(gconstRegName, "OPTION", "OPTGOZEN", CStr(0))
        gintOPTYOKO = GetSetting(gconstRegName, "OPTION", "OPTYOKO", CStr(0))
        gintRENDO = GetSetting(gconstRegName, "OPTION", "RENDO", CStr(0))
        gintOBIFLG = GetSetting(gconstRegName, "OPTION", "OBIFLG", CStr(-4))
        gintOSIDASI = GetSetting(gconstRegName, "OPTION", "OSIDASI", CStr(1))
        gintTEIAN = GetSetting(gconstRegName, "OPTION", "TEIAN", CStr(0))
        gintTEIANV = GetSetting(gconstRegName, "OPTION", "TEIANV", CStr(1))
        TenaVFLGC = GetSetting(gconstRegName, "OPTION", "TenaVFLGC", CStr(1))
        TenaVFLGR = GetSetting(gconstRegName, "OPTION", "TenaVFLGR", CStr(0))
        TenaVFLGL = GetSetting(gconstRegName, "OPTION", "TenaVFLGL", CStr(0))
        TenaVFLGT = GetSetting(gconstRegName, "OPTION", "TenaVFLGT", CStr(1))
        gintOPTMAdd = GetSetting(gconstRegName, "OPTION", "OPTMAdd", CStr(1))
        gintOPTMSAdd = GetSetting(gconstRegName, "OPTION", "OPTMSAdd", CStr(1))
        gintOPTDbl = GetSetting(gconstRegName, "OPTION", "OPTDbl", CStr(1))
        gintOPTMdbl = GetSetting(gconstRegName, "OPTION", "OPTMdbl", CStr(1))
        gintOPTMC = GetSetting(gconstRegName, "OPTION", "OPTMC", CStr(1))
        gintOPTMR = GetSetting(gconstRegName, "OPTION", "OPTMR", CStr(1))
        gintOPTML = GetSetting(gconstRegName, "OPTION", "OPTML", CStr(1))
        gintOPTMT = GetSetting(gconstRegName, "OPTION", "OPTMT", CStr(1))

        gintSSName = GetSetting(gconstRegName, "OPTION", "SSName", CStr(-1))


        gintSEIGEN = GetSetting(gconstRegName, "OPTION", "SEIGEN", CStr(180))
        gintHiruyasumi = GetSetting(gconstRegName, "USER", "HIRUYASUMI", CStr(4))


        ' Clearing Err keeps an error skipped by Resume Next from still showing in Err after the
        ' function returns.
        Err.Clear() 'Errクリア があってもなくても動きにボロッチイ影響なし
        On Error GoTo 0

        Return iErr

    End Function

End Module
