Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module basFileN

    Public gstrJikanFile As String = ""     '時間割データファイル名

    Public gstrNDestName As String = ""       '入力データファイル名
    Public gstrNComent As String = ""       '入力データコメント
    Public gintNEN(12) As Short     '年
    Public gintGETU(12) As Short      '月index
    Public gstrNENGETU(12) As String
    Public gintKeisan(12) As Short
    Public PeriodStart As String = ""
    Public PeriodStartDay As String = ""
    Public PeriodEnd As String = ""
    Public PeriodEndDay As String = ""
    Public MonthDays(12) As Short
    Public gstrInST As String = ""
    Public gstrInSTD As String = ""
    Public gstrInED As String = ""
    Public gstrInEDD As String = ""

    Public gstrTitles As String = ""
    Public gintTPflg(3) As Short
    Public gintCPflg(3) As Short
    Public gintobiNum(96) As Short
    Public gintNumobi(96) As Short
    Public JikanSu(2) As Short
    Public gstrOptCls(12, 8) As String
    Public menuMdi(7) As Short
    Public gintCalender As Short  'カレンダー印刷の時に使う
    Public indexJyuDilgCls1 As Short
    Public gintNENDO As Short
    Public gintcmbNenGetu As Short
    Public gintObiflg As Short
    Public strOBIflg As String
    Public obiMAX As Short
    Public gintFileflg As Short
    Public gintSenflg As Short
    Public gintTateFlg As Short
    Public gintLetters As Short
    Public ClassCountMax As Short      'クラス
    Public strCname() As String
    Public strCNUM() As Short
    Public LessonNameCount As Short    '教科
    Public strLname() As String
    Public strLNUM() As Short
    Public fBakFontSize As Single
    Public TeacherCount As Short      '先生
    Public strTname() As String
    Public strTNUM() As Short
    Public strSCNUM() As Short
    Public strSLNUM() As Short
    Public strSTNUM() As Short
    Public ActualRecords() As ActualRecord
    Public WorkNnTBL() As ActualRecord
    Public Nenkan() As CalendarDay '年間学事予定表内容ファイル情報
    Public workNenKan() As CalendarDay
    Public CalendarGrid(,) As Short
    Dim CurrentX, CurrentY As Single
    Dim _highWord As Short
    Public ClassLessons() As ClassLessonRecord  'クラス授業科目数集計
    Public ClassHoursSum As Single
    Public ClassHoursCount As Short
    Public ClassHoursAverage As Single

    Public TeacherLessonRecords() As TeacherLessonEntry  '先生授業数集計
    Public TeaJyuSUM As Single
    Public TeaJyuNUM As Short
    Public TeaJyuPER As Single
    Public ClassLessonMax As Short     '授業クラス数
    Public gintTeajyuKMAX As Short     '授業先生数
    Public workIJigen() As Short   '時限
    Public workNenIndex As Short   '年間日集計用
    Public workDaysetcap As String
    Public gintdetindex As Short
    Public workKOMA() As LessonSlotId
    Public gintwkSMAX As Short
    Public gintwkKMAX As Short
    Public gintKekaIndex As Short
    Public gintKekaFont As Short
    Public gstrKekaYOBI As String
    Public gintKekaJIKAN As Short
    Public gintKekaBANGO As Short
    Public gintPrnBANGO As Short
    Public gintPrnOptTeach() As Short    '先生
    Public gintPrnOptClass() As Short    '学級
    Public gintPrnOptLesson() As Short    '授業
    Public gintPrnOptSentaku() As Short    '選択
    Public gstrPrnCapName As String
    Public gstrPrnCapSTR As String
    Public gstrRFontName As String   'ﾌｫﾝﾄ名
    Public gintRFontSize As Short    'ﾌｫﾝﾄｻｲｽﾞ
    Public gstrRFontBold As Boolean       'ﾌｫﾝﾄﾎﾞｰﾙﾄﾞ
    Public gstrRFontItalic As Boolean     'ﾌｫﾝﾄｲﾀﾘｯｸ
    Public gstrRFontStrike As Boolean     '透し文字
    Public gstrRFontLine As Boolean       'ｱﾝﾀﾞｰﾗｲﾝ
    Public gintRPriterTateyo As Short       '実際に出力できる横幅印刷長
    Public gintRPriterYokoyo As Short       '実際に出力できる縦幅印刷長
    Public gintprnRowALL As Short
    Public GridStepX As Short
    Public GridStepY As Short
    Public gintPrnMojiNum As Short
    Public gintPageYobiSu As Short
    Public gintPageTeaSu As Short
    Public gintPageClsSu As Short
    Public gintUndoFlg As Short
    Public gstrUndoMemo As String
    Public goKOMA() As LessonSlotId
    Public intgoKOMAX As Short
    Public intNOKORI As Short
    Public tryFLG As Short
    Dim inkoma As Short
    ''' <summary>
    ''' Rebuilds TCLS from scratch for every class index 0 to gintCMAX, filing each KOMA entry under
    ''' its class and slot number. Entries with no slot are only counted, and that count is left in
    ''' gintNOKORI for subDispKomaNokori to use as a starting size.
    ''' </summary>
    Public Sub subDispKomaCls()
        Dim i, tyu, C, L, T, s, D, tNUM As Short
        Dim iGAKU As Short
        Dim VVV As Short
        ReDim TCLS(gintCMAX)
        For i = 0 To gintCMAX
            TCLS(i).Initialize()
        Next
        SetMousePtr(gintMOUSE_HOURGLASS)
        VVV = 0
        ' KOMA is read from index 1, so KOMA(0) is never filed or counted.
        For D = 1 To gintKMAX
            ' A positive intHnum is the slot the entry sits in. Zero or a negative value counts it
            ' as remaining.
            If KOMA(D).intHnum > 0 Then
                tyu = KOMA(D).intHnum
                C = KOMA(D).intCnum
                L = KOMA(D).intLnum
                T = KOMA(D).intTnum
                TCLS(C).Entries(tyu).Type = KOMA(D).intType
                ' In Visual Basic, True is -1, so subtracting the comparison adds 1 while
                ' ExtraNumber is below 15 and adds nothing once it reaches 15. For example, 3
                ' becomes 4, but 15 stays 15. From then on, further entries in the same slot
                ' overwrite position 15.
                tNUM = TCLS(C).Entries(tyu).ExtraNumber - (TCLS(C).Entries(tyu).ExtraNumber < 15)
                TCLS(C).Entries(tyu).ExtraNumber = tNUM

                TCLS(C).Entries(tyu).TeacherNumbers(tNUM) = T
                TCLS(C).Entries(tyu).LessonNumbers(tNUM) = L
                TCLS(C).Entries(tyu).cnt = 0
                ' A positive intEXR on the lesson names a second class. The same teacher and
                ' lesson are then recorded in that class's slot too, so the entry shows in both
                ' tables.
                If LessonCLTR(L).intEXR > 0 Then
                    s = LessonCLTR(L).intEXR
                    TCLS(s).Entries(tyu).Type = KOMA(D).intType
                    If KOMA(D).intType = 2 Then
                        ' Int on the division drops the last two digits of intNum. For example,
                        ' 1203 gives 12, stored in position 0, which never receives a teacher or
                        ' lesson pair because tNUM is at least 1 after an increment from zero or
                        ' more.
                        iGAKU = Int(KOMA(D).intNum / 100)
                        TCLS(s).Entries(tyu).LessonNumbers(0) = iGAKU
                    End If
                    tNUM = TCLS(s).Entries(tyu).ExtraNumber - (TCLS(s).Entries(tyu).ExtraNumber < 15)
                    TCLS(s).Entries(tyu).ExtraNumber = tNUM

                    TCLS(s).Entries(tyu).TeacherNumbers(tNUM) = T
                    TCLS(s).Entries(tyu).LessonNumbers(tNUM) = L
                    TCLS(s).Entries(tyu).cnt = 0
                End If
                ' Type 2 entries overwrite LessonNumbers(0) on every pass, so the last type 2
                ' entry placed in the slot wins.
                If KOMA(D).intType = 2 Then
                    iGAKU = Int(KOMA(D).intNum / 100)
                    TCLS(C).Entries(tyu).LessonNumbers(0) = iGAKU
                End If
            Else
                VVV = VVV + 1
            End If
        Next D
        gintNOKORI = VVV
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    ''' <summary>
    ''' Lists every KOMA entry without a slot in nokoriKOMA, starting at index 1. The array is first
    ''' sized from gintNOKORI, normally the count left by subDispKomaCls or subDispKomaTea. When
    ''' that count is too small, it grows 100 at a time, and gintNOKORI ends as the exact number
    ''' listed.
    ''' </summary>
    Public Sub subDispKomaNokori()
        Dim gocnt, D As Short
        ' A negative count would make ReDim fail, so it falls back to room for 100.
        If gintNOKORI < 0 Then gintNOKORI = 100
        ReDim nokoriKOMA(gintNOKORI)
        SetMousePtr(gintMOUSE_HOURGLASS)
        gocnt = 0
        For D = 1 To gintKMAX
            If KOMA(D).intHnum = 0 Then
                gocnt = gocnt + 1
                ' For example, with gintNOKORI at 0 the array holds only index 0. The first
                ' unplaced entry raises it to 100 with Preserve, so earlier rows are kept.
                If gocnt > gintNOKORI Then
                    gintNOKORI = gintNOKORI + 100
                    ReDim Preserve nokoriKOMA(gintNOKORI)
                End If
                nokoriKOMA(gocnt).intNum = KOMA(D).intNum
                ' intSnum keeps intNum without its last two digits, the same value subDispKomaCls
                ' stores for type 2 entries.
                nokoriKOMA(gocnt).intSnum = Int(KOMA(D).intNum / 100)
                nokoriKOMA(gocnt).ClassNumber = KOMA(D).intCnum
                nokoriKOMA(gocnt).LessonNumber = KOMA(D).intLnum
                nokoriKOMA(gocnt).TeacherNumber = KOMA(D).intTnum
            End If
        Next
        gintNOKORI = gocnt
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    ''' <summary>
    ''' Works like subDispKomaCls, but files each placed entry under its teacher in TTCH, storing
    ''' class and lesson numbers. Here there is no second copy for intEXR.
    ''' </summary>
    Public Sub subDispKomaTea()
        Dim i, tyu, C, L, T, D, tNUM As Short
        Dim iGAKU As Short
        Dim VVV As Short
        ReDim TTCH(gintTMAX)
        For i = 0 To gintTMAX
            TTCH(i).Initialize()
        Next
        SetMousePtr(gintMOUSE_HOURGLASS)
        VVV = 0
        For D = 1 To gintKMAX
            If KOMA(D).intHnum > 0 Then
                tyu = KOMA(D).intHnum
                C = KOMA(D).intCnum
                L = KOMA(D).intLnum
                T = KOMA(D).intTnum
                TTCH(T).Entries(tyu).Type = KOMA(D).intType
                ' Same capped increment as in subDispKomaCls. Position 15 is reused once a
                ' teacher's slot holds 15 or more entries.
                tNUM = TTCH(T).Entries(tyu).ExtraNumber - (TTCH(T).Entries(tyu).ExtraNumber < 15)
                TTCH(T).Entries(tyu).ExtraNumber = tNUM

                TTCH(T).Entries(tyu).ClassNumbers(tNUM) = C
                TTCH(T).Entries(tyu).LessonNumbers(tNUM) = L
                TTCH(T).Entries(tyu).cnt = 0
                If KOMA(D).intType = 2 Then
                    iGAKU = Int(KOMA(D).intNum / 100)
                    TTCH(T).Entries(tyu).LessonNumbers(0) = iGAKU
                End If
            Else
                VVV = VVV + 1
            End If
        Next D
        gintNOKORI = VVV
        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub
    ''' <summary>
    ''' Hides every open form except the three named ones. Forms are hidden, not closed, so they can
    ''' be shown again with their state.
    ''' </summary>
    Public Sub NsubUNLoadAll()
        Dim obj As System.Windows.Forms.Form
        Dim i As Short
        Dim UpperLimit_Renamed As Short
        UpperLimit_Renamed = System.Windows.Forms.Application.OpenForms.Count - 1
        For i = 0 To UpperLimit_Renamed
            obj = System.Windows.Forms.Application.OpenForms(i)
            If obj.Name <> "MdiStartForm" And obj.Name <> "fmdiNenkan" And obj.Name <> "frmReport" Then
                obj.Hide()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows a file dialog chosen by intSEL and returns the chosen path. 2 opens a results or plan
    ''' file, 1 opens a timetable file, and 11 asks for a results file name to save under, with an
    ''' overwrite prompt. The name is copied into the other dialog as well, so a later open or save
    ''' starts from the same file. Both names are cleared first, so cancelling returns an empty
    ''' string. Any error also returns an empty string.
    ''' </summary>
    Public Function NstrGetPathName(ByRef intSEL As Short) As String
        On Error GoTo ErrorHandler
        Select Case intSEL
            Case 2
                MdiStartForm.cdlgMdiOpen.Title = "年間実績ファイル(*.idj)または、年間計画ﾌｧｲﾙ(*.idn)を指定"
                MdiStartForm.cdlgMdiSave.Title = "年間実績ファイル(*.idj)または、年間計画ﾌｧｲﾙ(*.idn)を指定"
                MdiStartForm.cdlgMdiOpen.FileName = ""
                MdiStartForm.cdlgMdiSave.FileName = ""
                MdiStartForm.cdlgMdiOpen.DefaultExt = ".idj"
                MdiStartForm.cdlgMdiSave.DefaultExt = ".idj"
                MdiStartForm.cdlgMdiOpen.Filter = "年間実績データ (*.idj)|*.idj|年間計画データ (*.idn)|*.idn|すべてのファイル (*.*)|*.*"
                MdiStartForm.cdlgMdiSave.Filter = "年間実績データ (*.idj)|*.idj|年間計画データ (*.idn)|*.idn|すべてのファイル (*.*)|*.*"
                MdiStartForm.cdlgMdiOpen.CheckFileExists = True
                MdiStartForm.cdlgMdiOpen.CheckPathExists = True
                MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
                MdiStartForm.cdlgMdiOpen.ShowDialog()
                MdiStartForm.cdlgMdiSave.FileName = MdiStartForm.cdlgMdiOpen.FileName
                NstrGetPathName = MdiStartForm.cdlgMdiOpen.FileName
            Case 1    ' 時間割データファイルを開く
                MdiStartForm.cdlgMdiOpen.Title = "時間割データファイルを指定してください"
                MdiStartForm.cdlgMdiSave.Title = "時間割データファイルを指定してください"
                MdiStartForm.cdlgMdiOpen.FileName = ""
                MdiStartForm.cdlgMdiSave.FileName = ""
                MdiStartForm.cdlgMdiOpen.DefaultExt = ".ide"
                MdiStartForm.cdlgMdiSave.DefaultExt = ".ide"
                MdiStartForm.cdlgMdiOpen.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                MdiStartForm.cdlgMdiSave.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                MdiStartForm.cdlgMdiOpen.CheckFileExists = True
                MdiStartForm.cdlgMdiOpen.CheckPathExists = True
                MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
                MdiStartForm.cdlgMdiOpen.ShowDialog()
                MdiStartForm.cdlgMdiSave.FileName = MdiStartForm.cdlgMdiOpen.FileName
                NstrGetPathName = MdiStartForm.cdlgMdiOpen.FileName
            Case 11    '名前を指定するとき
                MdiStartForm.cdlgMdiOpen.Title = "保存先の年間実績ファイル名を指定（入力）"
                MdiStartForm.cdlgMdiSave.Title = "保存先の年間実績ファイル名を指定（入力）"
                MdiStartForm.cdlgMdiOpen.FileName = ""
                MdiStartForm.cdlgMdiSave.FileName = ""
                MdiStartForm.cdlgMdiOpen.DefaultExt = ".idj"
                MdiStartForm.cdlgMdiSave.DefaultExt = ".idj"
                MdiStartForm.cdlgMdiOpen.Filter = "年間実績データ (*.idj)|*.idj"
                MdiStartForm.cdlgMdiSave.Filter = "年間実績データ (*.idj)|*.idj"
                MdiStartForm.cdlgMdiOpen.CheckFileExists = False
                MdiStartForm.cdlgMdiOpen.CheckPathExists = False
                MdiStartForm.cdlgMdiOpen.ShowReadOnly = False
                MdiStartForm.cdlgMdiSave.OverwritePrompt = True
                MdiStartForm.cdlgMdiSave.ShowDialog()
                MdiStartForm.cdlgMdiOpen.FileName = MdiStartForm.cdlgMdiSave.FileName
                NstrGetPathName = MdiStartForm.cdlgMdiOpen.FileName
        End Select

        Exit Function
ErrorHandler:
        NstrGetPathName = ""
    End Function
    ''' <summary>
    ''' Asks for a results or plan file and records its path in gstrDESTPATH and gstrNDestName. The
    ''' previous name is kept in strFlname and put back when the dialog is cancelled or the file is
    ''' missing. _readFileBusy stops a second call from running while the first is still inside
    ''' DoEvents. A call made while busy returns False without doing anything.
    ''' </summary>
    Public Function NboolOpenReadFile() As Boolean
        Dim slen As Short
        If Not _readFileBusy Then
            _readFileBusy = True
            Dim strFlname As String = gstrNDestName
            gstrDESTPATH = NstrGetPathName(2)
            gstrNDestName = gstrDESTPATH
            System.Windows.Forms.Application.DoEvents()
            If gstrDESTPATH <> "" Then

                frmMsg.Show()
                frmMsg.Width = CInt(298 / 定義.GSngSysFntHRatio)
                frmMsg.Height = CInt(140 / 定義.GSngSysFntHRatio)
                frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
                ' A zero result from FileExists takes this path, so gstrNDestName goes back to the
                ' earlier file.
                If FileExists(gstrDESTPATH) = 0 Then
                    NboolOpenReadFile = False
                    gstrNDestName = strFlname
                    _readFileBusy = False
                    Exit Function
                End If
                subGetNewNFile()
                If gstrNDestName <> "" Then
                    ' The name is changed in place, so "plan.idn" becomes "plan.idj" and the next
                    ' save writes a results file rather than the plan.
                    If VB.Right(gstrNDestName, 1) = "n" Or VB.Right(gstrNDestName, 1) = "N" Then
                        MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idj)として拡張子が変わって保存されます", , "確認")
                        slen = Len(gstrNDestName)
                        Mid(gstrNDestName, slen, 1) = "j"
                    End If
                End If
                SetMousePtr(gintMOUSE_DEFAULT)
                gintUpdateFlg = 0
                ' Reached only with a non-empty gstrDESTPATH, so this branch returns True unless
                ' the code above has cleared that path.
                If gstrDESTPATH = "" Then
                    NboolOpenReadFile = False
                Else
                    NboolOpenReadFile = True
                End If
            Else
                NboolOpenReadFile = False
                gstrNDestName = strFlname
            End If
            _readFileBusy = False
        End If
    End Function
    ''' <summary>
    ''' Sets the shared font ratio and paths that the forms rely on. It must run before any form
    ''' sizes itself.
    ''' </summary>
    Sub Main()

        ' Forms divide their sizes by this ratio. A default font 12 pixels high gives 1.0, and one
        ' 16 pixels high gives 0.75, which enlarges every window by a third.
        GSngSysFntHRatio = 12.0F / SystemFonts.DefaultFont.Height

        gstrAplPath = GetSetting(gconstRegName, "USER", "AplPath", CurDir())
        ' Adds a trailing backslash so file names can be appended directly.
        If VB.Right(gstrAplPath, 1) <> "\" Then gstrAplPath = gstrAplPath & "\"
        Call initWrk()

        GstrNameOfHelpP = GetSetting("cyvibex", "USER", "NameOfHelp")
    End Sub
    ''' <summary>
    ''' Allocates the shared work arrays. The 601-element tables use indexes 0 to 600, and the day
    ''' tables use 0 to 366 so that every day of a leap year has its own index.
    ''' </summary>
    Public Sub initWrk()
        ReDim ClassCLTR(600)
        ReDim LessonCLTR(600)
        ReDim TeachCLTR(600)
        ReDim Sentakuidd(600)
        Dim i As Short
        For i = 0 To 600
            Sentakuidd(i).Initialize()
        Next
        ReDim WorkCLTR(600)
        ReDim workNenKan(366)
        ReDim WorkNnTBL(366)
        Dim j As Short
        For i = 0 To 366
            workNenKan(i).Initialize()
            WorkNnTBL(i).Initialize()
        Next
        ' Clears all thirteen month labels. The calendar dialog fills its combo boxes from indexes
        ' 1 to 12.
        For j = 0 To 12
            gstrNENGETU(j) = ""
        Next
    End Sub
    ''' <summary>
    ''' Runs the print job named by gintPrnBANGO while frmMsg shows a waiting message. The function
    ''' starts as True, and only the file variants 3, 5 and 13 can turn it False.
    ''' </summary>
    Public Function CDLinsatuN() As Boolean
        PRNfont = MdiStartForm.cdlgMdiFont.Font
        CDLinsatuN = True
        fmdiNenkan.PrintDialog1.ShowHelp = True
        fmdiNenkan.PrintDialog1.PrinterSettings.Collate = True

        ' If the setup below raises an error, control jumps to errint, which reopens
        ' PrintTargetSelectForm and returns True without printing.
        On Error GoTo errint
        ' The file variants 3, 5 and 13 skip this check.
        If gintPrnBANGO <> 3 And gintPrnBANGO <> 5 And gintPrnBANGO <> 13 Then
            gintPrtCancelFlg = 0
            If GetWinPlatform() <= 4 Then
            Else
            End If
            If gintPrtCancelFlg = 1 Then
                Exit Function
            End If
        End If
        ' Skips over the error handler into the printing steps.
        GoTo errint2
errint:
        On Error GoTo 0
        PrintTargetSelectForm.Show()
        Exit Function
errint2:
        On Error GoTo 0
        gintDONE = 0
        gstrTAN = ""
        frmMsg.Show()
        frmMsg.Width = CInt(298 / 定義.GSngSysFntHRatio)
        frmMsg.Height = CInt(140 / 定義.GSngSysFntHRatio)
        frmMsg.lblMessage.Text = gstrPrnCapName & "です。そのままお待ち下さい。"
        frmMsg.Timer2.Interval = 1000
        frmMsg.Timer2.Enabled = True
        frmMsg.picBox.Visible = True

        ' When the print dialog is set to print to a file, the class printout 2 is turned into its
        ' file variant 3.
        If fmdiNenkan.PrintDialog1.PrintToFile And gintPrnBANGO = 2 Then
            gintPrnBANGO = 3
        End If
        ' Codes outside these cases print nothing, but the message is still hidden and
        ' PrintTargetSelectForm is still reopened.
        Select Case gintPrnBANGO
            Case 1    '年間1ヶ月分処理
                gstrTAN = "ケ月分"
                Call prnCALENDER(gintPrnMojiNum)
            Case 2    'クラス分印刷
                gstrTAN = "　クラス"
                Call prnCALCLS()
            Case 3    'クラス分印刷
                gstrTAN = "　クラス"
                If Not prnCALCLSF() Then CDLinsatuN = False
            Case 4    '集計一覧表
                gstrTAN = "　集計一覧表"
                Call prnCALALLCLS()
            Case 14    '差分集計一覧表
                gstrTAN = "　差分一覧表"
                Call prnCALALLCLSDF()
            Case 5
                gstrTAN = "　集計一覧表"
                If Not prnCALALLCLSF() Then CDLinsatuN = False
            Case 15
                gstrTAN = "　差分一覧表"
                Call prnCALALLCLSFDF()
            Case 12    '先生別分印刷
                gstrTAN = "　先生　"
                Call prnCALTEA()
            Case 13    '先生別分印刷
                gstrTAN = "　先生　"
                If Not prnCALTEAF() Then CDLinsatuN = False
        End Select
        frmMsg.Hide()
        ' A failed file variant returns False and leaves PrintTargetSelectForm closed.
        If Not CDLinsatuN Then Exit Function
        Application.DoEvents()
        PrintTargetSelectForm.Show()
    End Function
    ''' <summary>
    ''' Saves the printer choice in the program's registry section. Device name, bin and paper size
    ''' are written only when set, so an empty name or a zero keeps the earlier stored value.
    ''' Orientation is always written.
    ''' </summary>
    Public Sub SAVEREG()
        If gstrRDevName <> "" Then
            SaveSetting("cyvibex", "Print", "DevName", CStr(gstrRDevName))
        End If
        If gintRPaperBin <> 0 Then
            SaveSetting("cyvibex", "Print", "DevModeDS", CStr(gintRPaperBin))
        End If
        If gintRPaperSize <> 0 Then
            SaveSetting("cyvibex", "Print", "PaperSize", CStr(gintRPaperSize))
        End If
        SaveSetting("cyvibex", "Print", "Orientation", CStr(gintROrientation))
    End Sub


    ''' <summary>
    ''' TCLS is indexed by class number, and its Entries by slot number. It is filled by
    ''' subDispKomaCls.
    ''' </summary>
    Public TCLS() As ClassTable 'コマ番号カウント用
    Public TLSN() As LessonTable  'クラスの科目コマ数
    Public TSLSN() As LessonTable  'クラスの科目コマ数
    ''' <summary>
    ''' TTCH is indexed by teacher number and filled by subDispKomaTea.
    ''' </summary>
    Public TTCH() As TeacherTable
    ''' <summary>
    ''' nokoriKOMA holds entries from index 1 up to gintNOKORI. It is filled by subDispKomaNokori.
    ''' </summary>
    Public nokoriKOMA() As Nokori
    Public CalALL(,) As tCalAll

    Public LessonAverages() As Single
    Private _cellWidth, _cellHeight As Single
    ''' <summary>
    ''' _readFileBusy is true only while NboolOpenReadFile is running.
    ''' </summary>
    Private _readFileBusy As Boolean
    Private _newFileWriting As Boolean
    Private _fileWriting As Boolean
    Private _openWriteActive As Boolean
    Private _reservedFlagFour As Boolean
End Module
