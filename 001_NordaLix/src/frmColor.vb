' Lets the user switch colour display on or off for five kinds of timetable item (classes, rooms,
' lessons, teachers, selected lessons), auto-assign or clear each item's lngColor, and choose
' which kind colours the lesson cells. Check boxes store 0/1 flags in module 定義 and call
' sfrmPaintALL. Button pairs, told apart by Tag 0/1, either derive colours from a grade table, a
' group string or leading characters into the 32-entry glngColorTBL, or zero them. frmColor_Paint
' copies the stored flags back into the controls while the form is disabled, which the check-box
' handlers test, so that syncing does not store flags again. Load must build the Option1 array
' before frmColor_Paint indexes it.
Option Strict Off
Option Explicit On

Friend Class frmColor
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'このコール は、Windows フォーム デザイナで必要です。
		InitializeComponent()
        'この形をMDIの子にします。
        Me.MdiParent = mdi2019
        ' The parent is shown here as well, so opening this form also brings up mdi2019.
        mdi2019.Show()
    End Sub

    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' frmColor_Paint sets Enabled to False while it copies the stored flags into the boxes, so
        ' this exit keeps that sync from writing the flag back and repainting; the same guard
        ' opens the other four check handlers.
        If Me.Enabled = False Then Exit Sub
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            定義.gintCColorFlg = 1
        Else
            定義.gintCColorFlg = 0
        End If
        ' The flag is written before sfrmPaintALL runs, and DoEvents then lets pending window
        ' messages run before the handler returns.
        sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If Me.Enabled = False Then Exit Sub
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            定義.gintRColorFlg = 1
        Else
            定義.gintRColorFlg = 0
        End If
        sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
        If Me.Enabled = False Then Exit Sub
        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
            定義.gintLColorFlg = 1
        Else
            定義.gintLColorFlg = 0
        End If
        sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
        If Me.Enabled = False Then Exit Sub
        If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
            定義.gintTColorFlg = 1
        Else
            定義.gintTColorFlg = 0
        End If
        sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Check5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.CheckStateChanged
        If Me.Enabled = False Then Exit Sub
        If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then
            定義.gintSColorFlg = 1
        Else
            定義.gintSColorFlg = 0
        End If
        sfrmPaintALL()

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command0.Click
        Me.Close()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click
        ' The Tag of the clicked button chooses the action: 0 auto-assigns, 1 clears; with Option
        ' Strict Off the Object Tag converts to Integer at run time.
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim Temp As String

        'クラス数がゼロならリターン
        If gintClass <= 0 Then Exit Sub

        ' The counters are bumped and sItteC is called before any colour changes.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteC(0)

        Select Case Index
            Case 0 '自動設定の場合は、自動設定

                ' Setting the box while the form is enabled fires Check1_CheckStateChanged, which
                ' stores gintCColorFlg = 1 and repaints before the colours below are computed.
                If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check1.CheckState = System.Windows.Forms.CheckState.Checked

                '学年に応じた色を付ける。
                For i = 1 To gintClass
                    ' Each class is reset to 0 first, then its trimmed strZoku1 is matched against
                    ' gstrNEN(1..19) and takes the colour of the first match; no match leaves 0
                    ' for the next pass.
                    Class_Renamed(i).lngColor = 0
                    If Trim(Class_Renamed(i).strZoku1) <> "" Then
                        For j = 1 To 19
                            If Trim(Class_Renamed(i).strZoku1) = gstrNEN(j) Then
                                Class_Renamed(i).lngColor = glngNENColor(j)
                                Exit For
                            End If
                        Next
                    End If
                Next i

                '学年以外は頭文字は一緒だったらおんなじ色
                Temp = ""
                ' Classes still at 0 are grouped by first character in array order: the table
                ' index moves on only when the initial differs from the previous uncoloured class,
                ' and wraps from 32 back to 1. Names A1, A2, B1 get entries 1, 1, 2, but A1, B1,
                ' A2 get 1, 2, 3, so only adjacent runs share. A blank first name equals the
                ' starting "" and takes entry 0.
                j = 0
                For i = 1 To gintClass
                    If Class_Renamed(i).lngColor = 0 Then
                        If Strings.Left(Class_Renamed(i).strName, 1) <> Temp Then
                            Temp = Strings.Left(Class_Renamed(i).strName, 1)
                            j = j + 1
                            If j > 32 Then j = 1
                        End If
                        Class_Renamed(i).lngColor = 定義.glngColorTBL(j)
                    End If
                Next i

            ' Clearing zeroes every class colour; unchecking the box fires its handler, which
            ' stores flag 0 and repaints, and the flag is set to 0 once more below.
            Case 1 '全クリアの場合はカラー設定なし
                '全クリア
                For i = 1 To gintClass
                    Class_Renamed(i).lngColor = 0
                Next i

                Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
                gintCColorFlg = 0
        End Select

        sfrmPaintALL()
        ' From here on any error raised while showing or restoring frmClassA is ignored.
        On Error Resume Next
        frmClassA.Show()
        frmClassA.BringToFront()
        ' Resets a minimised or maximised list window to normal size.
        frmClassA.WindowState = System.Windows.Forms.FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same steps as Command1_Click, applied to Room, sItteR, Check2, gintRColorFlg and frmRoomA.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim Temp As String

        '教室数がゼロならリターン
        If gintRoom <= 0 Then Exit Sub

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteR(0)

        Select Case Index
            Case 0 '自動設定の場合は、自動設定

                If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check2.CheckState = System.Windows.Forms.CheckState.Checked

                '教室についたカラーがゼロの場合。と言うのは、既に決まっているクラスを検索
                For i = 1 To gintRoom
                    Room(i).lngColor = 0
                    If Trim(Room(i).strZoku1) <> "" Then
                        For j = 1 To 19
                            If Trim(Room(i).strZoku1) = gstrNEN(j) Then
                                Room(i).lngColor = glngNENColor(j)
                                Exit For
                            End If
                        Next
                    End If
                Next i

                '学年以外は頭文字は一緒だったらおんなじ色はそのまま採用
                Temp = ""
                j = 0
                For i = 1 To gintRoom
                    If Room(i).lngColor = 0 Then
                        If Strings.Left(Room(i).strName, 1) <> Temp Then
                            Temp = Strings.Left(Room(i).strName, 1)
                            j = j + 1
                            If j > 32 Then j = 1
                        End If
                        Room(i).lngColor = 定義.glngColorTBL(j)
                    End If
                Next i

            Case 1 '全クリアの場合はカラー設定なし
                '全クリア
                For i = 1 To gintRoom
                    Room(i).lngColor = 0
                Next i

                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                gintRColorFlg = 0
        End Select

        sfrmPaintALL()
        On Error Resume Next
        frmRoomA.Show()
        frmRoomA.BringToFront()
        frmRoomA.WindowState = System.Windows.Forms.FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Like Command1_Click, but lessons are grouped first by strZoku2 instead of a grade table.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command3_0.Click, _Command3_1.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Temp As String

        '科目数がゼロならリターン
        If gintLesson <= 0 Then Exit Sub

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteL(0)

        Select Case Index
            Case 0 '自動設定の場合は、自動設定

                If Check3.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check3.CheckState = System.Windows.Forms.CheckState.Checked

                ' k counts the distinct strZoku2 groups found so far; gstrColor(1..k) hold their
                ' names and glngColorTBL(1..k) their colours.
                k = 0
                For j = 0 To 32
                    gstrColor(j) = ""
                Next j

                '自動設定は、先頭の文字ごとに色を設定する
                For i = 1 To gintLesson
                    Lesson(i).lngColor = 0
                    If Trim(Lesson(i).strZoku2) <> "" Then
                        ' Only slots 0..k are searched. Slot 0 stays "" and a nonblank value never
                        ' equals it, so real groups start at slot 1.
                        For j = 0 To k '既に作成された色を検索
                            If Trim(Lesson(i).strZoku2) = 定義.gstrColor(j) Then
                                Lesson(i).lngColor = 定義.glngColorTBL(j)
                                Exit For
                            End If
                        Next j
                        If Lesson(i).lngColor = 0 Then '無ければ、新規作成
                            ' A new group takes the next slot. Once k reaches 32 it stops growing,
                            ' so every later group overwrites slot 32 and shares glngColorTBL(32).
                            ' For example, groups Math, Eng, Math get slots 1, 2, then 1 again.
                            If k < 32 Then k = k + 1
                            定義.gstrColor(k) = Trim(Lesson(i).strZoku2)
                            Lesson(i).lngColor = 定義.glngColorTBL(k)
                        End If
                    End If
                Next i

                '科目が無い分は、下に示す頭文字処理へ（科目に色設定が無くても同じ頭文字は同じ色へ
                Temp = ""
                ' Starting j at k makes initial-letter colours follow the group colours: with k =
                ' 2 the first uncoloured lesson takes entry 3. After the wrap to 1 they can repeat
                ' a group colour.
                j = k
                For i = 1 To gintLesson
                    If Lesson(i).lngColor = 0 Then
                        If Strings.Left(Lesson(i).strName, 1) <> Temp Then
                            Temp = Strings.Left(Lesson(i).strName, 1)
                            j = j + 1
                            If j > 32 Then j = 1
                        End If
                        Lesson(i).lngColor = 定義.glngColorTBL(j)
                    End If
                Next i

            Case 1 '全クリアの場合はカラー設定なし
                '全クリア
                For i = 1 To gintLesson
                    Lesson(i).lngColor = 0
                Next i

                Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                gintLColorFlg = 0
        End Select

        sfrmPaintALL()
        On Error Resume Next
        frmLessonA.Show()
        frmLessonA.BringToFront()
        frmLessonA.WindowState = System.Windows.Forms.FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same steps as Command3_Click, applied to Teach, sItteT, Check4, gintTColorFlg and frmTeachA.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command4_0.Click, _Command4_1.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Temp As String

        '先生数がゼロならリターン
        If gintTeach <= 0 Then Exit Sub

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteT(0)

        Select Case Index
            Case 0 '自動設定の場合は、自動設定

                If Check4.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check4.CheckState = System.Windows.Forms.CheckState.Checked

                k = 0
                For j = 0 To 32
                    gstrColor(j) = ""
                Next j

                '自動設定は、先頭の文字ごとに色を設定する
                For i = 1 To gintTeach
                    Teach(i).lngColor = 0
                    If Trim(Teach(i).strZoku2) <> "" Then
                        For j = 0 To k '既に作成された色を検索
                            If Trim(Teach(i).strZoku2) = 定義.gstrColor(j) Then
                                Teach(i).lngColor = 定義.glngColorTBL(j)
                                Exit For
                            End If
                        Next j
                        If Teach(i).lngColor = 0 Then '無ければ、新規作成
                            If k < 32 Then k = k + 1
                            定義.gstrColor(k) = Trim(Teach(i).strZoku2)
                            Teach(i).lngColor = 定義.glngColorTBL(k)
                        End If
                    End If
                Next i

                '科目が無い分は、下に示す頭文字処理へ（科目に色設定が無くても同じ頭文字は同じ色へ
                Temp = ""
                j = k
                For i = 1 To gintTeach
                    If Teach(i).lngColor = 0 Then
                        If Strings.Left(Teach(i).strName, 1) <> Temp Then
                            Temp = Strings.Left(Teach(i).strName, 1)
                            j = j + 1
                            If j > 32 Then j = 1
                        End If
                        Teach(i).lngColor = 定義.glngColorTBL(j)
                    End If
                Next i
            Case 1 '全クリアの場合はカラー設定なし
                '全クリア
                For i = 1 To gintTeach
                    Teach(i).lngColor = 0
                Next i

                Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
                gintTColorFlg = 0
        End Select

        sfrmPaintALL()
        On Error Resume Next
        frmTeachA.Show()
        frmTeachA.BringToFront()
        frmTeachA.WindowState = System.Windows.Forms.FormWindowState.Normal
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command5_1.Click, _Command5_0.Click
        Dim Index As Integer = eventSender.Tag
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Temp As String
        Dim s As Integer

        '選択授業数がゼロならリターン
        If gintSJyugyo <= 0 Then Exit Sub

        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        sItteS(0)

        Select Case Index
            Case 0 '自動設定の場合は、自動設定

                If Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check5.CheckState = System.Windows.Forms.CheckState.Checked

                k = 0
                For j = 0 To 32
                    gstrColor(j) = ""
                    ' This sets the selected-lesson flag on each pass of the clearing loop, with
                    ' the same result as setting it once.
                    gintSColorFlg = 1
                Next j

                '自動設定は、選択授業名先頭の文字を検索し決まっている科目の色をそのまま選択授業名に適用
                For i = 1 To gintSJyugyo

                    'カラーが既に決定している場合

                    Sentaku(i).lngColor = 0
                    ' The colour of each selected lesson comes from the class at CRLT(1).intC. It
                    ' is copied from that class's lngColor when the class's trimmed strZoku2
                    ' equals one of gstrColor(0..k).
                    If Trim(Class_Renamed(Sentaku(i).CRLT(1).intC).strZoku2) <> "" Then
                        For j = 0 To k '既に作成された色を検索
                            If Trim(Class_Renamed(Sentaku(i).CRLT(1).intC).strZoku2) = 定義.gstrColor(j) Then
                                Sentaku(i).lngColor = Class_Renamed(Sentaku(i).CRLT(1).intC).lngColor
                                Exit For
                            End If
                        Next j
                        If Sentaku(i).lngColor = 0 Then '決めた色を書く場所なし（クリア
                            '決めた色を書く場所なし。と言うのは、同一時間帯に同一で表示の科目が32以上あったと言う事
                            'ここは、暫定処置！！！
                        End If
                    End If
                Next i

                '科目が無い分は、下に示す頭文字処理へ（科目に色設定が無くても同じ頭文字は同じ色へ
                Temp = ""
                ' Uncoloured items are keyed on their first three characters, space-padded, so
                ' "AB" becomes "AB ". A key always has three characters and never equals the
                ' starting "", so the first uncoloured item always takes the If branch and i - 1
                ' below is never 0.
                j = k
                For i = 1 To gintSJyugyo
                    If Sentaku(i).lngColor = 0 Then
                        If Strings.Left(Sentaku(i).strName & "   ", 3) <> Temp Then
                            Temp = Strings.Left(Sentaku(i).strName & "   ", 3)
                            j = j + 1
                            If j > 32 Then j = 1
                            ' A new key takes the next table colour, then the backward scan
                            ' replaces it with the colour of the nearest earlier item that has the
                            ' same key. For example, Art A, Mus B, Art C take entries 1 and 2,
                            ' then the third takes entry 3 but is overwritten with the first
                            ' item's colour. j still advances, so that entry is skipped.
                            Sentaku(i).lngColor = 定義.glngColorTBL(j)

                            '複数の頭文字3文字が1文字だけ異なる場合に1回前に遡って検索
                            If i > 1 Then
                                For s = i - 1 To 1 Step -1
                                    If Strings.Left(Sentaku(s).strName & "   ", 3) = Temp Then
                                        Sentaku(i).lngColor = Sentaku(s).lngColor
                                        s = 0
                                        Exit For
                                    End If
                                Next s
                            End If
                        Else
                            ' A key equal to the previous uncoloured one copies the colour of the
                            ' item directly before it in the array.
                            Sentaku(i).lngColor = Sentaku(i - 1).lngColor '前の名称の色を代入
                        End If
                    End If
                Next i

            Case 1 '全クリアの場合はカラー設定なし
                '全クリア
                For i = 1 To gintSJyugyo
                    Sentaku(i).lngColor = 0
                Next i

                Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
                gintSColorFlg = 0
        End Select

        sfrmPaintALL()
        ' Unlike the other four buttons, no list form is brought forward here.
        On Error Resume Next

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub frmColor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The designer buttons and radio buttons are grouped into arrays; frmColor_Paint indexes
        ' Option1, so this must run first.
        Command1 = New System.Windows.Forms.Button() {_Command1_0, _Command1_1}
        Command2 = New System.Windows.Forms.Button() {_Command2_0, _Command2_1}
        Command3 = New System.Windows.Forms.Button() {_Command3_0, _Command3_1}
        Command4 = New System.Windows.Forms.Button() {_Command4_0, _Command4_1}
        Command5 = New System.Windows.Forms.Button() {_Command5_0, _Command5_1}
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2, _Option1_3, _Option1_4}

        '系統毎のフォントサイズのズレを補正
        'VB6で設計していた時のデータなので、
        Me.Height = 373.3333333333333 / GSngSysFntHRatio
        Me.Width = 355 / GSngSysFntHRatio

        frmColor_Paint(Me)

    End Sub

    ''' <summary>
    ''' Copies the stored flags into the controls. Setting CheckState from an Integer relies on 0
    ''' meaning Unchecked and 1 meaning Checked.
    ''' </summary>
    Public Sub frmColor_Paint(ByVal eventSender As System.Object)
        ' Disabling makes the check handlers skip these assignments, but the Option1 handler has
        ' no such guard and still runs when a radio button changes.
        Me.Enabled = False

        Check1.CheckState = 定義.gintCColorFlg
        Check2.CheckState = 定義.gintRColorFlg
        Check3.CheckState = 定義.gintLColorFlg
        Check4.CheckState = 定義.gintTColorFlg
        Check5.CheckState = 定義.gintSColorFlg

        '授業のカラーのはじめは、クラスの色
        If gintJColorFlg >= 0 And gintJColorFlg <= 4 Then
            Option1(gintJColorFlg).Checked = True
        Else
            Option1(0).Checked = True
        End If

        Me.Enabled = True
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged, _Option1_3.CheckedChanged, _Option1_4.CheckedChanged
        ' CheckedChanged fires for the button being cleared as well as the one being set, so only
        ' the newly checked button acts.
        If eventSender.Checked Then
            Dim Index As Integer = eventSender.Tag
            定義.gintJColorFlg = Index
            ' Choosing 1..4 makes sure the matching category's colour flag is on; 0 only stores
            ' the choice and repaints.
            Select Case Index
                Case 1
                    If 定義.gintCColorFlg = 0 Then
                        ' While the form is enabled this fires Check1_CheckStateChanged, which
                        ' also stores the flag and repaints, so sfrmPaintALL can run twice. During
                        ' frmColor_Paint that handler is skipped, and the next line sets the flag.
                        Check1.CheckState = System.Windows.Forms.CheckState.Checked
                        定義.gintCColorFlg = 1
                    End If
                Case 2
                    If 定義.gintRColorFlg = 0 Then
                        Check2.CheckState = System.Windows.Forms.CheckState.Checked
                        定義.gintRColorFlg = 1
                    End If
                Case 3
                    If 定義.gintLColorFlg = 0 Then
                        Check3.CheckState = System.Windows.Forms.CheckState.Checked
                        定義.gintLColorFlg = 1
                    End If
                Case 4
                    If 定義.gintTColorFlg = 0 Then
                        Check4.CheckState = System.Windows.Forms.CheckState.Checked
                        定義.gintTColorFlg = 1
                    End If
            End Select
            sfrmPaintALL()
        End If
    End Sub
End Class
