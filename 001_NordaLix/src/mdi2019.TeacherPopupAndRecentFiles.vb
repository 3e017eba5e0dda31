' Handles the lesson, course and teacher context menus, the auto-save timer, the recent-files
' menu, page printing and a few menu launchers for the MDI form. Teacher cut, delete, insert and
' paste edit the parallel arrays Teach, InTeach and InTeach2 in step, at the slot
' popupDEF1.popTINDEX, with gintTeach as the highest index. Cut stores the entry in popupDEF1 and
' sets cutTFLG, so a later insert or paste can place it. RecentOpen reads a path from the settings
' store, loads it as an ide or older-format file, then sets gintModeFLG and the menus and shows
' the result forms. PrintPage works out the page number and hands drawing to one print routine
' chosen by gintPrnBANGO.
Option Strict Off
Option Explicit On
Imports NordaLix.定義
Imports NordaLix.CSVIDEA
Imports NordaLix.AIgogo
Imports vb = Microsoft.VisualBasic
Partial Friend Class mdi2019
    Inherits System.Windows.Forms.Form
#Region "教諭名称編集"

#End Region
#Region "popupメニュー作成 Form1_Load内へ  MENU3"

#End Region
#Region "教諭名称popupメニュー作成"

#End Region
#Region "講座名称popupメニュー作成"

#End Region
#Region "教諭定数登録メニュー"

#End Region

#Region "教諭メニュー 割込１"

#End Region
#Region "教諭メニュー 固定科目上部挿入"

#End Region
#Region "教諭メニュー 固定科目下部挿入"

#End Region

#Region "授業メニュークリック"

    ''' <summary>
    ''' Delete and cut are enabled only while popJINDEX is within gintJyugyo. For example, with
    ''' gintJyugyo = 5, index 5 enables both and index 6 disables both.
    ''' </summary>
    Public Sub popupJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupJyugyo.Click
        If popupDEF1.popJINDEX > 定義.gintJyugyo Then  '' 090409
            popJDEL.Enabled = False
            popJCUT.Enabled = False
        Else
            popJDEL.Enabled = True
            popJCUT.Enabled = True
        End If
    End Sub
#End Region
#Region "講座メニュークリック"

    ''' <summary>
    ''' cutJFLG = 0 means no course entry is held, so paste and insert-cut are disabled; any other
    ''' value enables both.
    ''' </summary>
    Public Sub popupKmenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupKmenu.Click
        If popupDEF1.cutJFLG = 0 Then
            popKPASTE.Enabled = False
            popKCINS.Enabled = False
        Else
            popKPASTE.Enabled = True
            popKCINS.Enabled = True
        End If
    End Sub

    Public Sub popupLesson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupLesson.Click
    End Sub
    Public Sub popupRoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupRoom.Click
    End Sub
    Public Sub popupSentakuA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupSentakuA.Click
    End Sub
    Public Sub popupSJyugyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupSJyugyo.Click
    End Sub
    Public Sub popupTeach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popupTeach.Click
    End Sub
#End Region

#Region "教諭メニュー"

    ''' <summary>
    ''' Cut keeps a copy of the entry, then closes the gap by moving each later entry down one slot
    ''' and lowering gintTeach. For example, with gintTeach = 4 and popTINDEX = 2, entries 3 and 4
    ''' move to 2 and 3, and gintTeach becomes 3.
    ''' </summary>
    Public Sub popTCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTCUT.Click
        Dim intI As Integer
        TesuCNT = TesuCNT + 1 '### 090328
        ItteCount = ItteCount + 1 '### 090304追加
        gintUpdateFlg = 1

        popTPASTE.Enabled = True
        ' Cloning keeps the held copy apart from the array slot that the shift below overwrites.
        popupDEF1.popTeach = Teach(popupDEF1.popTINDEX).Clones()
        popupDEF1.popInTeach = InTeach(popupDEF1.popTINDEX).Clones()
        popupDEF1.popInTeach2 = InTeach2(popupDEF1.popTINDEX).Clones() '200805
        popupDEF1.cutTFLG = 1
        ' From here a failing step is skipped and the rest of the shift and repaint still runs.
        On Error Resume Next
        If popupDEF1.popTINDEX < gintTeach Then
            For intI = popupDEF1.popTINDEX + 1 To gintTeach
                ' sItteT is called for both the target and the source index before each move
                ' overwrites the target.
                sItteT(intI - 1) '### 090328
                sItteT(intI) '### 090328
                Teach(intI - 1) = Teach(intI).Clones() '200805 Clones追加
                InTeach(intI - 1) = InTeach(intI).Clones() '200805 Clones追加
                InTeach2(intI - 1) = InTeach2(intI).Clones() '200805
            Next
            ' The last entry needs no shift; only the count drops.
            sItteT(gintTeach) '### 090328
            gintTeach = gintTeach - 1
        Else
            sItteT(gintTeach) '### 090328
            gintTeach = gintTeach - 1
        End If

        ' Cut stays disabled while an entry is held, so only one entry is held at a time. The
        ' insert item's caption changes from new-insert to insert, marking that the held entry
        ' will be placed.
        popTCUT.Enabled = False
        popTINS.Text = "挿入"
        ' If gcurPoint now lies past the shortened list, frmTeachA's Command3 handler is run with
        ' its _Command3_1 control.
        If popupDEF1.gcurPoint > gintTeach Then '100302
            Call frmTeachA.Command3_Click(frmTeachA._Command3_1, New System.EventArgs())
        End If
        ' Late binding (Option Strict Off) lets Form_DblClick be called on any open child named
        ' frmTeachS.
        For Each f As Object In MdiChildren
            If "frmTeachS" = f.Name Then
                f.Form_DblClick()
            End If
        Next
        sfrmPaintALL() '### 100502
        UpdateTJAJS()
    End Sub

    ''' <summary>
    ''' Delete shifts entries the same way as cut but keeps no copy. It also clears cutTFLG, so an
    ''' entry held by an earlier cut can no longer be inserted, and it renumbers the list through
    ''' ReNumTeach.
    ''' </summary>
    Public Sub popTDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTDEL.Click
        Dim intI As Integer
        TesuCNT = TesuCNT + 1 '### 090328
        ItteCount = ItteCount + 1 '### 090304追加
        gintUpdateFlg = 1
        On Error Resume Next
        If popupDEF1.popTINDEX < gintTeach Then
            For intI = popupDEF1.popTINDEX + 1 To gintTeach
                sItteT(intI - 1) '### 090328
                sItteT(intI) '### 090328
                Teach(intI - 1) = Teach(intI).Clones() '200805 Clones追加
                InTeach(intI - 1) = InTeach(intI).Clones() '200805 Clones追加
                InTeach2(intI - 1) = InTeach2(intI).Clones() '200805
            Next
            sItteT(gintTeach) '### 090328
            gintTeach = gintTeach - 1
        Else
            sItteT(gintTeach) '### 090328
            gintTeach = gintTeach - 1
        End If



        popTCUT.Enabled = True
        popTINS.Text = "新規挿入"
        popupDEF1.cutTFLG = 0
        If popupDEF1.gcurPoint > gintTeach Then '100302
            Call frmTeachA.Command3_Click(frmTeachA._Command3_1, New System.EventArgs())
        End If

        ReNumTeach()
        sfrmPaintALL()
        UpdateTJAJS()
    End Sub

    ''' <summary>
    ''' Insert grows the list by one, moves the entries at popTINDEX and above up one slot, then
    ''' fills popTINDEX with the held cut entry if cutTFLG = 1, or otherwise with a new entry named
    ''' 新規. For example, gintTeach goes from 3 to 4 with popTINDEX = 2: slot 4 takes 3, slot 3 takes
    ''' 2, then slot 2 is filled.
    ''' </summary>
    Public Sub popTINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTINS.Click
        Dim intI As Integer
        On Error Resume Next
        TesuCNT = TesuCNT + 1 '### 090328
        ItteCount = ItteCount + 1 '### 090304追加
        gintUpdateFlg = 1

        ' セル番号 gintTeach にオブジェクトを追加
        sItteT(gintTeach + 1) '### 090328
        gintTeach = gintTeach + 1
        ' ReDim Preserve keeps the existing entries, and all three arrays are resized to the same
        ' upper bound so they stay parallel.
        ReDim Preserve Teach(gintTeach)
        ReDim Preserve InTeach(gintTeach) '090413
        ReDim Preserve InTeach2(gintTeach) '200805
        InitTbTeach(Teach) : InitTbIN(InTeach) : InitTbIN2(InTeach2)

        '教諭名称が挿入される場所に上書きコピー
        ' 用意したオブジェクトに要素をコピー
        On Error Resume Next
        If popupDEF1.popTINDEX < gintTeach Then
            ' Walking down from the top reads each source slot before it is overwritten.
            For intI = gintTeach To popupDEF1.popTINDEX + 1 Step -1  '' 090409 Changed 3 lines From popTINDEX
                sItteT(intI - 1) '### 090328
                sItteT(intI) '### 090328
                Teach(intI) = Teach(intI - 1).Clones() '200805 Clones追加
                InTeach(intI) = InTeach(intI - 1).Clones() '200805 Clones追加
                InTeach2(intI) = InTeach2(intI - 1).Clones() '200805
            Next intI '### 090316追加
        End If
        If popupDEF1.cutTFLG = 1 Then
            Teach(popupDEF1.popTINDEX) = popupDEF1.popTeach.Clones()
            InTeach(popupDEF1.popTINDEX) = popupDEF1.popInTeach.Clones() '200805 Clones追加
            InTeach2(popupDEF1.popTINDEX) = popupDEF1.popInTeach2.Clones() '200805
            popupDEF1.cutTFLG = 0
        Else
            Teach(popupDEF1.popTINDEX) = New tblTeach(True)
            Teach(popupDEF1.popTINDEX).intNum = gintTeach
            Teach(popupDEF1.popTINDEX).strsCHOOL = gstrGakkoFLG
            ' Cloning gives the new entry its own iNM array instead of sharing gintKihon's.
            Teach(popupDEF1.popTINDEX).iOPT.iNM = gintKihon.iNM.Clone()
            Teach(popupDEF1.popTINDEX).intLEN = 1
            Teach(popupDEF1.popTINDEX).strName = "新規"
            Teach(popupDEF1.popTINDEX).strName1 = "新規"
            Teach(popupDEF1.popTINDEX).strName2 = "新規"
            InTeach(popupDEF1.popTINDEX) = New tblIN(True)
            '200805
            InTeach2(popupDEF1.popTINDEX) = New tblIN2(True)
        End If
        popTCUT.Enabled = True
        popTINS.Text = "新規挿入"
        ' cutTFLG is cleared on both paths, so a held entry is inserted at most once.
        popupDEF1.cutTFLG = 0
        ReNumTeach()
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Opening reuses frmTeachA's double-click handler, passing the Picture1 element at popTINDEX.
    ''' </summary>
    Public Sub popTOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTOPEN.Click
        frmTeachA.Picture1_DoubleClick(frmTeachA.Picture1(popupDEF1.popTINDEX), New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Paste overwrites the entry at popTINDEX with the held Teach copy. With cutTFLG = 0 it keeps
    ''' the target's number, adds (複写) to the trimmed name and gives fresh IN tables. With cutTFLG =
    ''' 1 the held IN tables come along.
    ''' </summary>
    Public Sub popTPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTPASTE.Click
        Dim intA As Integer
        TesuCNT = TesuCNT + 1 '### 090328
        ItteCount = ItteCount + 1 '### 090304追加
        gintUpdateFlg = 1
        sItteT(popupDEF1.popTINDEX) '### 090328
        ' intA saves the target's number before the overwrite so the copy path can put it back.
        intA = Teach(popupDEF1.popTINDEX).intNum
        Teach(popupDEF1.popTINDEX) = popupDEF1.popTeach.Clones() '200805 Clones追加
        If popupDEF1.cutTFLG = 0 Then
            Teach(popupDEF1.popTINDEX).intNum = intA
            Teach(popupDEF1.popTINDEX).strName = Trim(Teach(popupDEF1.popTINDEX).strName) & "(複写)"
            InTeach(popupDEF1.popTINDEX) = New tblIN(True)
            '200805
            InTeach2(popupDEF1.popTINDEX) = New tblIN2(True)
        Else
            InTeach(popupDEF1.popTINDEX) = popupDEF1.popInTeach.Clones()
            '200805
            InTeach2(popupDEF1.popTINDEX) = popupDEF1.popInTeach2.Clones()
        End If
        popTCUT.Enabled = True
        popTINS.Text = "新規挿入"
        popupDEF1.cutTFLG = 0
        ' If the held entry's intNum is above gintTeach, the IN tables at that index are replaced
        ' with fresh ones.
        If popupDEF1.popTeach.intNum > gintTeach Then
            InTeach(popupDEF1.popTeach.intNum) = New tblIN(True)
            '200805
            InTeach2(popupDEF1.popTeach.intNum) = New tblIN2(True)
        End If
        ReNumTeach()
        sfrmPaintALL()
        UpdateTJAJS()
    End Sub


#End Region
#Region "年間カリキュラムを記録する"

#End Region

#Region "スケジュール管理表を画面表示する"

#End Region
#Region "講座編成時間割を画面表示する"

#End Region


    ''' <summary>
    ''' Each tick while gintSaveAuto &gt; 0 adds one to autoSaveTicks, and a save runs once the
    ''' count reaches gintSaveAuto * 10 with gintDAME = 0. For example, gintSaveAuto = 2 saves on
    ''' the 20th tick. The count keeps rising while gintDAME blocks, so the save runs on the first
    ''' tick after gintDAME returns to 0.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
#Region "10分に１度自動保存"
        If gintSaveAuto > 0 Then
            autoSaveTicks = autoSaveTicks + 1
        Else
            autoSaveTicks = 0
            Exit Sub
        End If
        If gintSaveAuto * 10 <= autoSaveTicks And gintDAME = 0 Then
            autoSaveTicks = 0
            Call subSaveAuto()
        End If
#End Region
    End Sub

#Region "最小化した子フォームの情報"

    ''' <summary>
    ''' Stores the name and state of the first child whose WindowState is above 1, which in
    ''' FormWindowState is Maximized; without one, both saved values stay empty.
    ''' </summary>
    Private Sub sWindowSave()
        frmNameBAK = ""
        WStateBAK = 0
        For Each f As Object In MdiChildren  '**** FROMNEXT
            If f.WindowState > 1 Then
                frmNameBAK = f.Name
                WStateBAK = f.WindowState
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a match the saved values are cleared, so each save is restored at most once. With no
    ''' matching child they are kept.
    ''' </summary>
    Private Sub sWindowLoad()

        If frmNameBAK <> "" Then '退避した情報がある
            For Each f As Object In MdiChildren
                If f.Name = frmNameBAK Then
                    f.BringToFront()
                    f.WindowState = WStateBAK
                    frmNameBAK = ""
                    WStateBAK = 0
                    Exit For
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The recent-file slot number is read late-bound from the sender's MergeIndex.
    ''' </summary>
    Sub MRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MRecent.Click
        Dim index As Short

        '配列MRecentのインデックスを取得
        If sender.MergeIndex IsNot Nothing Then
            index = CShort(sender.MergeIndex)
        Else
            Exit Sub
        End If
        '最近使用したファイルが選択された時の処理
        RecentOpen(index)
    End Sub

    ''' <summary>
    ''' Only the Delete key acts. File menu items from position 11 on are scanned for the first
    ''' selected one, and an MRecent item's MergeIndex goes to RegSort. An index of 0 means no
    ''' recent item is selected, and nothing happens.
    ''' </summary>
    Sub MRecent_Keydown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim i As Short
        Dim index As Short
        index = 0
        If e.KeyCode <> System.Windows.Forms.Keys.Delete Then Exit Sub
        '配列MRecentのインデックスを取得
        For i = 11 To menuFile.DropDownItems.Count - 1
            '現在選択されている要素がMRecentか
            If menuFile.DropDownItems.Item(i).Selected Then
                If InStr(menuFile.DropDownItems.Item(i).Name, "MRecent") <> 0 Then
                    index = CShort(menuFile.DropDownItems.Item(i).MergeIndex)
                    Exit For
                Else
                    index = 0
                End If

            End If
        Next
        If index = 0 Then Exit Sub
        RegSort(index)
    End Sub


    Private Sub popITIRAN_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles popITIRAN.MouseMove
        popITIRAN.Capture = True
    End Sub

    Private Sub _windowitem_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_0.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub _windowitem_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_1.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub _windowitem_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _windowitem_2.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub
    ''' <summary>
    ''' Counts timer ticks since the last auto-save; Timer1_Tick resets it.
    ''' </summary>
    Dim autoSaveTicks As Integer
    ''' <summary>
    ''' Set while RecentOpen runs, so a second click during a load returns at once.
    ''' </summary>
    Dim recentOpenRunning As Boolean
    ''' <summary>
    ''' The steps run in this order: clear the current work, unload all forms, register the chosen
    ''' path, offer to save unsaved edits, then load. Errors are skipped.
    ''' </summary>
    Public Sub RecentOpen(ByVal index As Short)
        '最近使用したファイルを開く

        Dim strF As String
        Dim intJ, intK As Short
        ' Guards against reentry while a file is opening. Every exit path that loads a file or
        ' reports an ide error resets recentOpenRunning.
        If recentOpenRunning = True Then Exit Sub
        recentOpenRunning = True
        On Error Resume Next

        '作業を中止
        intK = gintItteFLG
        gintItteFLG = 0
        sItteCLEAR()
        gintItteFLG = intK

        intJ = subUNLoadAll()

        ' Str puts a leading space before a positive number, and Trim removes it. For example,
        ' index 3 becomes " 3" and then the key "3".
        strF = GetSetting("nordaLixT", "Recent", Trim(Str(index)))

        Call subPutRecentFiles(strF)
        RegSort(0)
        If gintUpdateFlg Then
            If MsgBox("現在の編集内容をファイルに保存しますか", vbQuestion + vbYesNo, "保存の確認") = vbYes Then
                menuSaveAs_Click(menuSaveAs, New System.EventArgs())
            End If
        End If

        'ファイル名をセットする
        '初期化プロシージャを呼び出す
        SeparatePathAndFile(strF, gstrDataPathName, gstrDataFileName)
        subInitTBL() '### 090313
        ' The file is treated as ide if its last three characters contain "ide" in any case, as in
        ' "plan.IDE". A nonzero result from funGetIdeFile shows an error title, resets the mode
        ' and running flag, and stops.
        If InStr(1, Microsoft.VisualBasic.Right(gstrDataFileName, 3), "ide", vbTextCompare) > 0 Then
            If funGetIdeFile(strF) = 0 Then
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & vbTab & vbTab & gstrDataFileName
            Else
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & vbTab & vbTab & "(エラー)"
                recentOpenRunning = False
                gintModeFLG = 0
                subMenuSET()
                Exit Sub
            End If
        Else
            ' When the older-format load returns 0, the name is given an ide extension. "a.idd"
            ' becomes "a.ide", "a.dat" becomes "a.ide" (Left keeps up to and including the first
            ' dot), and "a" becomes "a.ide".
            If subGetiddFILE(strF, "HCLTSJ") = 0 Then
                If InStr(1, gstrDataFileName, "idd", vbTextCompare) > 0 Then
                    Mid(gstrDataFileName, InStr(1, gstrDataFileName, "idd", vbTextCompare), 3) = "ide"
                Else
                    If InStr(1, gstrDataFileName, ".", vbTextCompare) > 0 Then
                        gstrDataFileName = Microsoft.VisualBasic.Left(gstrDataFileName, InStr(1, gstrDataFileName, ".", vbTextCompare)) & "ide"
                    Else
                        gstrDataFileName = gstrDataFileName & ".ide"
                    End If
                End If
                Me.Text = "イデアのＡＩ時間割 2019 Pro 体験版" & vbTab & vbTab & gstrDataFileName
                MsgBox("このデータを新たに保存する際には、新しいファイル形式で保存されます。", vbOKOnly, "確認")
            End If
            ' This path always marks the data as changed, whatever subGetiddFILE returned.
            gintUpdateFlg = 1
        End If
        gintModeFLG = 2
        subMenuSET()

        frmAutoReport.Show() '結果を表示
        frmAutoReport.frmAutoReport_Paint(frmAutoReport)

        ' frmTenall2 is shown only when lessons exist and gintAIRENDO is nonzero.
        If gintJyugyo + gintSJyugyo > 0 And gintAIRENDO Then
            frmTenall2.Show()
            frmTenall2.WindowState = FormWindowState.Normal
            frmTenall2.Enabled = True
        End If
        ' Reset only on the paths that get this far; the ide error branch resets it itself.
        recentOpenRunning = False

    End Sub

    ''' <summary>
    ''' The page index comes from gintPrintFrPage when printing a page range, from gintPrintPage for
    ''' other printing, and from gintViewPage for preview.
    ''' </summary>
    Private Sub pdPrinter_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdPrinter.PrintPage
        Dim p As Integer
        If gintPrinter Then
            p = gintPrintPage
            If gintPrintRange = System.Drawing.Printing.PrintRange.SomePages Then p = gintPrintFrPage
        Else
            p = gintViewPage
        End If

        ' PMRacio is the page height share inside the margins. For example, margins 1000 high on a
        ' 1100 page give about 0.91.
        PMRacio = e.MarginBounds.Height / e.PageBounds.Height '090217
        e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        Select Case gintPrnBANGO
            Case 1
                Call prnTeaOpt(e, p)
            Case 2
                Call prnClsOpt(e, p)
            Case 3
                Call prnSenOpt(e, p)
            Case 4
                Call prnTeaKekaDisp(e, p)
            Case 5
                Call prnClsKekaDisp(e, p)
            Case 10
                Call prnRomKekaDisp(e, p)
            Case 54
                Call prnTeaKekaDispC(e, p) '### 090328 追加(連続)
            Case 55
                Call prnClsKekaDispC(e, p) '### 090328 追加(連続)
            Case 56
                Call prnRomKekaDispC(e, p) '### 090328 追加(連続)
            Case 6
                Call prnNokoriKeka(e, p)
            Case 7
                ' Cases 7, 8, 11, 12 and 13 follow one pattern: gintTateFlg = 1 picks the T
                ' routine, otherwise gintPRNALLFLG = 1 picks the A routine, otherwise the plain
                ' one.
                If gintTateFlg = 1 Then
                    Call prnTeaKekaRanT(e, p)
                Else
                    If gintPRNALLFLG = 1 Then
                        Call prnTeaKekaRanA(e, p) '050225追加
                    Else
                        Call prnTeaKekaRan(e, p)
                    End If
                End If
            Case 8
                If gintTateFlg = 1 Then
                    Call prnClsKekaRanT(e, p)
                Else
                    If gintPRNALLFLG = 1 Then
                        Call prnClsKekaRanA(e, p) '050225追加
                    Else
                        Call prnClsKekaRan(e, p)
                    End If
                End If
            Case 11
                If gintTateFlg = 1 Then
                    Call prnRomKekaRanT(e, p)
                Else
                    If gintPRNALLFLG = 1 Then
                        Call prnRomKekaRanA(e, p) '050225追加
                    Else
                        Call prnRomKekaRan(e, p)
                    End If
                End If
            Case 12 '090523
                If gintTateFlg = 1 Then
                    Call prnLsnKekaRanT(e, p)
                Else
                    If gintPRNALLFLG = 1 Then
                        Call prnLsnKekaRanA(e, p) '050225追加
                    Else
                        Call prnLsnKekaRan(e, p)
                    End If
                End If
            Case 13 '180411
                If gintTateFlg = 1 Then
                    Call prnCTKekaRanT(e, p)
                Else
                    If gintPRNALLFLG = 1 Then
                        Call prnCTKekaRanA(e, p) '050225追加
                    Else
                        Call prnCTKekaRan(e, p)
                    End If
                End If
            ' Case 9 and any number not listed draw nothing on the page.
            Case 9 '20081224追加
        End Select
    End Sub


    Private Sub menuKantanG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuKantanG.Click
        frmSetteiWZ3.ShowDialog(Me)
    End Sub

    Private Sub menuKantanDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuKantanDE.Click
        frmTsuika.Show()
    End Sub

    Private Sub menuchekSJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuchekSJ.Click

        ' BeginInvoke queues fCheckSJ on the UI thread to run after this click handler has
        ' returned and the menu has closed.
        Me.BeginInvoke(Sub()
                           fCheckSJ()
                       End Sub)

    End Sub
End Class
