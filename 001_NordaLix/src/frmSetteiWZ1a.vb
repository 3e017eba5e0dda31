' Runs a wizard step that reads up to four text data files, for classes, rooms, lessons and
' teachers, into shared global arrays and then assigns each entry a display color. Each file box
' and its browse button are enabled only while the matching checkbox is checked. Load fills in
' paths from shared globals when those files exist, and Shown replays the checkbox handlers so
' that every control's enabled state matches its checkbox. Next validates each checked path, Back
' cancels, and the window's close box asks Yes/No/Cancel. All three record the outcome in modeFLG,
' and FormClosing acts on it: it restores the previous mode, or it clears old data, calls
' sMakeKantan and then offers the follow-up steps.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmSetteiWZ1a
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds how the form is being closed: 1 while open (set in Load), 0 from Next, 2 from Back, or
    ''' the MsgBox answer 6 (Yes) or 7 (No). FormClosing branches on these values.
    ''' </summary>
    Dim modeFLG As Integer
    ''' <summary>
    ''' Set to 1 in FormClosing when any of the four counts is still zero after loading. The
    ''' follow-up question is then replaced by a plain information message.
    ''' </summary>
    Dim AtodeFLG As Integer

    ''' <summary>
    ''' Each of these four fields holds the integer CheckState of its checkbox (0 unchecked, 1
    ''' checked). sMakeKantan acts only on the value 1.
    ''' </summary>
    Private pintClassSEL As Integer
    Private pintRoomSEL As Integer
    Private pintLessonSEL As Integer
    Private pintTeachSEL As Integer

    ''' <summary>
    ''' Loads each selected file into its shared array and recolors that array. Each category's
    ''' count is zeroed before its reader is called. The class block must run before the room block,
    ''' because the class read receives the chkRoomOP1 state and may already have cleared gintRoom.
    ''' </summary>
    Private Sub sMakeKantan()

        If pintClassSEL = 1 Then
            gintClass = 0
            ' With the option checked, rooms are cleared here, before the class read. The room
            ' block below then leaves gintRoom as it stands when it reads the room file.
            If chkRoomOP1.CheckState = CheckState.Checked Then
                gintRoom = 0
            End If
            subClassGet(TextCSVFile(0).Text, chkRoomOP1.CheckState)
            ' subColCRset recolors both classes and rooms, so it is called after either read.
            subColCRset()
        End If

        If pintRoomSEL = 1 Then
            '0848 オプションをチェックしてなければ、教室を全部クリア
            If chkRoomOP1.CheckState <> CheckState.Checked Then
                gintRoom = 0
            End If
            subRoomGet(TextCSVFile(3).Text)
            subColCRset()
        End If

        If pintLessonSEL = 1 Then
            gintLesson = 0
            subKamGet(TextCSVFile(1).Text)
            subColLset()
        End If

        If pintTeachSEL = 1 Then
            gintTeach = 0
            subTeachGet(TextCSVFile(2).Text)
            subColTset()
        End If

        ' Runs sTanninSet for every class index 1..gintClass, but only once both classes and
        ' teachers exist.
        If gintClass > 0 And gintTeach > 0 Then
            For i As Integer = 1 To gintClass
                sTanninSet(i)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Colors each list in two passes. The first pass gives an entry the glngNENColor value when
    ''' its trimmed strZoku1 equals one of gstrNEN(1..19). The second pass gives every entry still
    ''' at 0 a glngColorTBL entry, taking a new index each time the first character of the name
    ''' changes. For example, uncolored names "A1", "A2", "B1" get indices 1, 1, 2.
    ''' </summary>
    Private Sub subColCRset()
        'クラス/教室の色をきめる

        Dim strCH As String = ""
        Dim lngColorS As Integer = 0

        Dim i As Integer, j As Integer

        For j = 1 To gintClass
            Class_Renamed(j).lngColor = 0
            If Trim(Class_Renamed(j).strZoku1) <> "" Then
                For i = 1 To 19
                    If Trim(Class_Renamed(j).strZoku1) = gstrNEN(i) Then
                        Class_Renamed(j).lngColor = glngNENColor(i)
                        Exit For
                    End If
                Next
            End If
        Next

        strCH = ""
        lngColorS = 0
        For j = 1 To gintClass
            If Class_Renamed(j).lngColor = 0 Then
                ' Only the previous uncolored entry's initial is compared, so initials that are
                ' not adjacent get separate colors: "A", "B", "A" get indices 1, 2, 3.
                If VB.Left(Class_Renamed(j).strName, 1) <> strCH Then
                    strCH = VB.Left(Class_Renamed(j).strName, 1)
                    lngColorS = lngColorS + 1
                    ' Wrapping keeps the index in 1..32, so this pass never uses table index 0.
                    If lngColorS > 32 Then
                        lngColorS = 1
                    End If
                End If
                Class_Renamed(j).lngColor = glngColorTBL(lngColorS)
            End If
        Next


        ' Rooms repeat the same two passes. The counter is reset at 106, so room colors start
        ' again at table index 1 whatever the classes used.
        For j = 1 To gintRoom
            Room(j).lngColor = 0
            If Trim(Room(j).strZoku1) <> "" Then
                For i = 1 To 19
                    If Trim(Room(j).strZoku1) = gstrNEN(i) Then
                        Room(j).lngColor = glngNENColor(i)
                        Exit For
                    End If
                Next
            End If
        Next

        strCH = ""
        lngColorS = 0
        For j = 1 To gintRoom
            If Room(j).lngColor = 0 Then
                If VB.Left(Room(j).strName, 1) <> strCH Then
                    strCH = VB.Left(Room(j).strName, 1)
                    lngColorS = lngColorS + 1
                    If lngColorS > 32 Then
                        lngColorS = 1
                    End If
                End If
                Room(j).lngColor = glngColorTBL(lngColorS)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Groups lessons by trimmed strZoku2. Each distinct value takes the next slot in gstrColor and
    ''' the matching glngColorTBL color, and later lessons with the same value share it. Lessons
    ''' with a blank strZoku2 are then colored by name initial, with indices continuing after the
    ''' last slot used. gstrColor is shared scratch space and is cleared first.
    ''' </summary>
    Private Sub subColLset()
        '科目の色をきめる
        Dim gcnt As Integer, i As Integer
        Dim gcntMAX As Integer

        gcntMAX = 0
        For gcnt = 0 To 32
            gstrColor(gcnt) = ""
        Next
        For i = 1 To gintLesson
            Lesson(i).lngColor = 0
            If Trim(Lesson(i).strZoku2) <> "" Then
                ' Slot 0 holds "" after clearing, and this branch only runs for a non-blank value,
                ' so in practice matches come from slots 1..gcntMAX.
                For gcnt = 0 To gcntMAX
                    '色が一致
                    If Trim(Lesson(i).strZoku2) = gstrColor(gcnt) Then
                        Lesson(i).lngColor = glngColorTBL(gcnt)
                        Exit For
                    End If
                Next

                If Lesson(i).lngColor = 0 Then
                    '該当する色がないとき
                    If gcntMAX < 32 Then
                        gcntMAX = gcntMAX + 1
                    End If
                    gstrColor(gcntMAX) = Trim(Lesson(i).strZoku2)
                    Lesson(i).lngColor = glngColorTBL(gcntMAX)
                End If
            End If
        Next
        ' The initial-letter pass starts after the used slots. With 3 distinct values, the first
        ' blank-attribute lesson gets index 4. After 32 the index wraps to 1 and reuses the
        ' attribute colors.
        gcnt = gcntMAX
        Dim strTBL As String = ""

        '科目の色を作る
        For i = 1 To gintLesson
            If Lesson(i).lngColor = 0 Then
                If VB.Left(Lesson(i).strName, 1) <> strTBL Then
                    strTBL = VB.Left(Lesson(i).strName, 1)
                    gcnt = gcnt + 1
                    If gcnt > 32 Then gcnt = 1
                End If
                Lesson(i).lngColor = glngColorTBL(gcnt)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same scheme as subColLset, applied to Teach. gstrColor is cleared again, so teacher
    ''' slots do not depend on the lesson slots.
    ''' </summary>
    Private Sub subColTset()
        '先生の色をきめる
        Dim gcnt As Integer, i As Integer
        Dim gcntMAX As Integer

        gcntMAX = 0
        For gcnt = 0 To 32
            gstrColor(gcnt) = ""
        Next

        For i = 1 To gintTeach
            Teach(i).lngColor = 0
            If Trim(Teach(i).strZoku2) <> "" Then
                For gcnt = 0 To gcntMAX
                    '色が一致
                    If Trim(Teach(i).strZoku2) = gstrColor(gcnt) Then
                        Teach(i).lngColor = glngColorTBL(gcnt)
                        Exit For
                    End If
                Next

                If Teach(i).lngColor = 0 Then
                    '該当する色がないとき
                    If gcntMAX < 32 Then
                        gcntMAX = gcntMAX + 1
                    End If
                    gstrColor(gcntMAX) = Trim(Teach(i).strZoku2)
                    Teach(i).lngColor = glngColorTBL(gcntMAX)
                End If

            End If
        Next
        gcnt = gcntMAX
        Dim strTBL As String = ""

        '先生の色を作る
        For i = 1 To gintTeach
            If Teach(i).lngColor = 0 Then
                If VB.Left(Teach(i).strName, 1) <> strTBL Then
                    strTBL = VB.Left(Teach(i).strName, 1)
                    gcnt = gcnt + 1
                    If gcnt > 32 Then gcnt = 1
                End If
                Teach(i).lngColor = glngColorTBL(gcnt)
            End If
        Next
    End Sub

    Private Sub Check1_Click()

    End Sub

    ''' <summary>
    ''' Stores the check state, disables the lesson file box and browse button, and re-enables them
    ''' only when the box is checked. Shown also calls this handler directly.
    ''' </summary>
    Private Sub ChkLesson_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkLesson.CheckStateChanged

        pintLessonSEL = ChkLesson.CheckState

        TextCSVFile(1).Enabled = False
        ComCSVFile(1).Enabled = False

        If ChkLesson.CheckState = CheckState.Checked Then
            TextCSVFile(1).Enabled = True
            ComCSVFile(1).Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' chkRoomOP1 is enabled only while both the class and room boxes are checked. Both handlers
    ''' recompute it, so the order of clicks does not matter.
    ''' </summary>
    Private Sub ChkClass_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkClass.CheckStateChanged

        pintClassSEL = ChkClass.CheckState

        TextCSVFile(0).Enabled = False
        ComCSVFile(0).Enabled = False
        chkRoomOP1.Enabled = False

        If ChkClass.CheckState = CheckState.Checked Then
            TextCSVFile(0).Enabled = True
            ComCSVFile(0).Enabled = True
            If ChkRoom.CheckState = CheckState.Checked Then
                chkRoomOP1.Enabled = True
            End If
        End If
    End Sub

    Private Sub ChkRoom_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkRoom.CheckStateChanged

        pintRoomSEL = ChkRoom.CheckState

        TextCSVFile(3).Enabled = False
        ComCSVFile(3).Enabled = False
        chkRoomOP1.Enabled = False

        If ChkRoom.CheckState = CheckState.Checked Then
            TextCSVFile(3).Enabled = True
            ComCSVFile(3).Enabled = True
            If ChkClass.CheckState = CheckState.Checked Then
                chkRoomOP1.Enabled = True
            End If
        End If
    End Sub

    Private Sub ChkTeach_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTeach.CheckStateChanged

        pintTeachSEL = ChkTeach.CheckState

        TextCSVFile(2).Enabled = False
        ComCSVFile(2).Enabled = False

        If ChkTeach.CheckState = CheckState.Checked Then
            TextCSVFile(2).Enabled = True
            ComCSVFile(2).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The button's Tag is its index 0..3, matching the TextCSVFile index. The room entry (3)
    ''' passes 9 to fstrGetPathName, the others pass 8, and an empty result leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCSVFile_0.Click, _ComCSVFile_1.Click, _ComCSVFile_2.Click, _ComCSVFile_3.Click

        Dim Index As Integer = eventSender.Tag
        Dim strTMP As String

        If Index = 3 Then
            strTMP = fstrGetPathName(9, TextCSVFile(Index).Text)
        Else
            strTMP = fstrGetPathName(8, TextCSVFile(Index).Text)
        End If

        If strTMP <> "" Then TextCSVFile(Index).Text = strTMP

    End Sub

    ''' <summary>
    ''' Back sets modeFLG to 2, so FormClosing skips its confirmation and restores the previous mode
    ''' without loading anything.
    ''' </summary>
    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click

        Dim Index As Integer = eventSender.Tag
        If Index <> 0 Then Exit Sub

        modeFLG = 2

        Close()

    End Sub

    ''' <summary>
    ''' Checks class, lesson, teacher and room in that order. For each checked category, an empty
    ''' path shows a message and focuses the browse button. Otherwise the Leave handler is called
    ''' directly, and a nonzero selection afterwards counts as failure. Only when every check passes
    ''' is modeFLG set to 0 and the form closed.
    ''' </summary>
    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_2.Click

        Dim Index As Integer = eventSender.Tag

        If ChkClass.CheckState = CheckState.Checked Then
            If TextCSVFile(0).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(0).Focus()
                Exit Sub
            Else
                ' Inside the Leave handler, the existence check runs only while the active control
                ' is _ComTUGI_2.
                TextCSVFile_Leave(TextCSVFile(0), New System.EventArgs())
	            If TextCSVFile(0).SelectionLength > 0 Then
		            ComCSVFile(0).Focus()
		            Exit Sub
	            End If
            End If
        End If
        '科目入力チェック
        If ChkLesson.CheckState = CheckState.Checked Then
            If TextCSVFile(1).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(1).Focus()
                Exit Sub
            Else
                TextCSVFile_Leave(TextCSVFile(1), New System.EventArgs())
	            If TextCSVFile(1).SelectionLength > 0 Then
		            ComCSVFile(1).Focus()
         
		            Exit Sub
	            End If
            End If
        End If
        If ChkTeach.CheckState = CheckState.Checked Then
            If TextCSVFile(2).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(2).Focus()
                Exit Sub
            Else
                TextCSVFile_Leave(TextCSVFile(Index), New System.EventArgs())
	            If TextCSVFile(2).SelectionLength > 0 Then
		            ComCSVFile(2).Focus()
        
		            Exit Sub
	            End If
            End If
        End If

        If ChkRoom.CheckState = CheckState.Checked Then
            If TextCSVFile(3).Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile(3).Focus()
                Exit Sub
            Else
                TextCSVFile_Leave(TextCSVFile(3), New System.EventArgs())
	            If TextCSVFile(3).SelectionLength > 0 Then
		            ComCSVFile(3).Focus()

		            Exit Sub
	            End If
            End If
        End If

        modeFLG = 0
        Close()

    End Sub

    ''' <summary>
    ''' Builds the control arrays from the designer controls first, because every other handler
    ''' indexes them. It then sizes the form, disables the main window, and saves gintModeFLG in
    ''' gintModeBAK so that a cancel can restore it.
    ''' </summary>
    Private Sub frmSetteiWZ1a_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ReDim ComCSVFile(3)
        ComCSVFile(0) = _ComCSVFile_0
        ComCSVFile(1) = _ComCSVFile_1
        ComCSVFile(2) = _ComCSVFile_2
        ComCSVFile(3) = _ComCSVFile_3
        ReDim ComMae(0)
        ComMae(0) = _ComMae_0
        ReDim ComTUGI(2)
        ComTUGI(2) = _ComTUGI_2
        ReDim TextCSVFile(3)
        TextCSVFile(0) = _TextCSVFile_0
        TextCSVFile(1) = _TextCSVFile_1
        TextCSVFile(2) = _TextCSVFile_2
        TextCSVFile(3) = _TextCSVFile_3


        ' The size is the fixed value divided by GSngSysFntHRatio. Resize applies it again, so the
        ' form keeps that size.
        Me.Height = CInt(280 / GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)

        ' gintDAME stays at 1 while the form is open. Each path through FormClosing that lets the
        ' form close sets it back to 0.
        gintDAME = 1
        AtodeFLG = 0
        gintModeBAK = gintModeFLG

        Me.CenterToParent()
        mdi2019.Enabled = False
        frmAutoReport.Hide()

        ' With modeFLG at 1, a close that did not come from Back or Next asks for confirmation.
        modeFLG = 1

        ' Warns when gintJyugyo or gintSJyugyo already has entries.
        If gintJyugyo > 0 Or gintSJyugyo > 0 Then
            MsgBox("授業の登録後に名称の簡単設定を行うと、授業設定も影響を受け、エラー原因となる場合があります。" & vbCr & vbCr & "名称の簡単設定を行った後は、必ず授業の再設定を行ってください。", MsgBoxStyle.Exclamation, "警告：すでに授業が登録されています")
        End If


        FClass.Enabled = True
        FClass.Visible = True
        FClass.Top = 0
        FClass.Left = 0

        ' Everything starts disabled. Shown re-enables controls according to each checkbox.
        ComCSVFile(0).Enabled = False
        ComCSVFile(1).Enabled = False
        ComCSVFile(2).Enabled = False
        ComCSVFile(3).Enabled = False
        TextCSVFile(0).Enabled = False
        TextCSVFile(1).Enabled = False
        TextCSVFile(2).Enabled = False
        TextCSVFile(3).Enabled = False

        '学事関連より該当するファイル名を取り込んでくる
        Call subGakujjiniGet()

        ' A category is pre-checked only when its path is nonempty and the file exists. Setting
        ' CheckState here raises that checkbox's handler. The room path goes into box 3.
        If gstrClassFile <> "" Then
            If My.Computer.FileSystem.FileExists(gstrClassFile) Then
                ChkClass.CheckState = CheckState.Checked
                TextCSVFile(0).Text = gstrClassFile
            End If
        End If

        If gstrRoomFile <> "" Then
            If My.Computer.FileSystem.FileExists(gstrRoomFile) Then
                ChkRoom.CheckState = CheckState.Checked
                TextCSVFile(3).Text = gstrRoomFile
            End If
        End If

        If gstrLessonFile <> "" Then
            If My.Computer.FileSystem.FileExists(gstrLessonFile) Then
                ChkLesson.CheckState = CheckState.Checked
                TextCSVFile(1).Text = gstrLessonFile
            End If
        End If

        If gstrTeachFile <> "" Then
            If My.Computer.FileSystem.FileExists(gstrTeachFile) Then
                ChkTeach.CheckState = CheckState.Checked
                TextCSVFile(2).Text = gstrTeachFile
            End If
        End If
        ' The guide text is shown only while MESfrmSetteiWZ1a is 0, and the flag is then set to 1.
        If MESfrmSetteiWZ1a = 0 Then
            gstrGuideMES(1) = "授業を構成する四つの要素、「クラス・教室・科目・先生」を登録します。" & vbCr & vbCr & _
                "エクセルで作成したテキストファイルから読み込みます。" & vbCr & vbCr & _
                "エクセルから出力したファイルが必要です。"

            gintGuideFLG = 1
            frmAutoReport.Visible = True
            gintGuideNum = 0
            MESfrmSetteiWZ1a = 1
        End If


    End Sub

    ''' <summary>
    ''' Each resize forces the size back to the value set in Load.
    ''' </summary>
    Private Sub frmSetteiWZ1a_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Me.Height = CInt(280 / GSngSysFntHRatio)
        Me.Width = CInt(413.3333333333333 / GSngSysFntHRatio)
    End Sub

    Private Sub frmSetteiWZ1a_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim gintJCNT As Integer
        Dim gintItteFLGBAK As Integer

        If modeFLG = 1 Then
            ' The answer replaces modeFLG: Yes = 6, No = 7. Cancel keeps the form open and sets
            ' modeFLG back to 1, so the next close asks again.
            modeFLG = MsgBox("簡単設定の内容を有効にして終了しますか", MsgBoxStyle.YesNoCancel, "簡単設定の終了")
            If (modeFLG = 2) Then
                eventArgs.Cancel = True
                modeFLG = 1
                Exit Sub
            End If
        End If

        ' On Back or No, the form restores the saved mode, re-enables the main window and leaves
        ' before any data is touched. On Next or Yes, it clears old data and loads the files.
        Me.Visible = False
        Select Case modeFLG
            Case 2, 7
                gintModeFLG = gintModeBAK
                subMenuSET()
                mdi2019.Enabled = True
                gintDAME = 0
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                Exit Sub
            Case 0, 6
                'データーを変換
                gintItteFLGBAK = gintItteFLG
                gintItteFLG = 0
                sItteCLEAR()
                gintItteFLG = gintItteFLGBAK
                sMakeKantan()
                ' Counts existing entries after loading, before sJSLHRsetALL. Further down, a
                ' nonzero count leads to the question about deleting them.
                gintJCNT = gintJyugyo + gintSJyugyo
                sJSLHRsetALL()
                System.Windows.Forms.Application.DoEvents()
                gintModeFLG = 2
                subMenuSET()
                gintUpdateFlg = 1
        End Select

        ' If any category ended with zero entries, AtodeFLG becomes 1 and the follow-up question
        ' is skipped.
        If gintClass = 0 Or gintRoom = 0 Or gintLesson = 0 Or gintTeach = 0 Then
            AtodeFLG = 1
        End If
        ' modeFLG is reused here to hold the Yes (6) or No (7) answer. On the AtodeFLG path it is
        ' forced to 0, which leads to the delete-or-keep branch.
        If modeFLG = 0 Or modeFLG = 6 Then
            If AtodeFLG = 0 Then
                modeFLG = MsgBox("引き続き、授業の簡単設定をおこないますか？", MsgBoxStyle.YesNo, "問い合わせ")
            Else
                MsgBox("設定を終わったあとで、授業の簡単設定を行うと、学年単位に授業を一括登録できます。", MsgBoxStyle.OkOnly, "簡単設定")
                modeFLG = 0
            End If

            '授業の簡単設定をする
            If modeFLG = 6 Then
                ' The main window is re-enabled before the next dialog opens modally with mdi2019
                ' as owner. frmSetteiWZ2a opens when entries exist, frmSetteiWZ2 otherwise.
                gintDAME = 0
                mdi2019.Enabled = True
                KYomuFlg = 0
                If gintJyugyo > 0 Or gintSJyugyo > 0 Then
                    frmSetteiWZ2a.ShowDialog(mdi2019)
                Else
                    frmSetteiWZ2.ShowDialog(mdi2019)
                End If
            Else
                ' The question is asked only if entries existed after loading. Yes zeros both
                ' counts and recalculates. No runs JKantan.sJSCheck instead. Both paths then call
                ' sJSSETALL(False).
                If gintJCNT > 0 Then
                    Select Case (MsgBox("現在登録されている授業を削除しますか", MsgBoxStyle.YesNo, "確認"))
                        Case MsgBoxResult.Yes
                            'すべての授業を削除する
                            gintJyugyo = 0
                            gintSJyugyo = 0
                            sJSLHRsetALL()
                            Call sJSSETALL(False)
                        Case MsgBoxResult.No
                            JKantan.sJSCheck()
                            Call sJSSETALL(False)
                    End Select
                End If
                gintDAME = 0
                mdi2019.Enabled = True
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
            End If
        Else
            gintDAME = 0
            mdi2019.Enabled = True
            frmAutoReport.Show()
            frmAutoReport.frmAutoReport_Paint(frmAutoReport)
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The Tag gives the index. A missing file is reported and Text_Sel is called only when that
    ''' category is checked and the Next button is active, so tabbing between boxes does not trigger
    ''' the check.
    ''' </summary>
    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _TextCSVFile_0.Leave, _TextCSVFile_1.Leave, _TextCSVFile_2.Leave, _TextCSVFile_3.Leave

        Dim Index As Integer = eventSender.Tag


        Select Case Index
            Case 0
            '
            'テキストからデータを読み込むボタンが押されたときの処理
            '
                If ChkClass.CheckState = CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(Index))
                    End If
                End If
            '
            '科目のテキストデータファイルを確認する
            '
            Case 1
                If ChkLesson.CheckState = CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(Index))
                    End If
                End If
            '
            '先生のテキストデータファイルを確認する
            '
            Case 2
                If ChkTeach.CheckState = CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(Index))
                    End If
                End If

            '教室のテキストデータファイルを確認する
            Case 3
                If ChkRoom.CheckState = CheckState.Checked And Me.ActiveControl.Name = "_ComTUGI_2" Then
                    If FileExists(TextCSVFile(Index).Text) = False Then
                        MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                        Text_Sel(TextCSVFile(Index))
                    End If
                End If
        End Select
        ' Lets pending window messages run before control returns to the caller, such as
        ' ComTUGI_Click, which then reads SelectionLength.
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Checkboxes left unchecked in Load never raise CheckStateChanged, so their SEL fields and
    ''' controls would keep Load's disabled state. Calling all four handlers here syncs every
    ''' category.
    ''' </summary>
    Private Sub frmSetteiWZ1a_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        'コントロールの状態を一通り設定
        ChkClass_CheckStateChanged(Me.ChkClass, New System.EventArgs)
        ChkRoom_CheckStateChanged(Me.ChkRoom, New System.EventArgs)
        ChkLesson_CheckStateChanged(Me.ChkLesson, New System.EventArgs)
        ChkTeach_CheckStateChanged(Me.ChkTeach, New System.EventArgs)

    End Sub
End Class
