' Imports the names of one category from a timetable file or a text file, then gives the loaded
' records display colors. The category is class, room, subject or teacher, as chosen by the
' Meisyou text. While the dialog is open, the main MDI window is disabled and the report form is
' hidden. Next validates the chosen file, sets modeFLG to 0, runs sMakeKantan and closes; Back
' sets modeFLG to 2 and closes. FormClosing reads modeFLG to choose between restoring the saved
' menu mode and switching to mode 2 with an update flag, and both paths re-enable the main window
' and show the report form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmMeisyoAdd
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds 1 while the dialog is open, 0 after a completed import and 2 after Back. FormClosing
    ''' treats 2 and 7 as cancel and 0 and 6 as done.
    ''' </summary>
    Dim modeFLG As Integer
    Dim AtodeFLG As Integer
    ''' <summary>
    ''' Holds 1 for the timetable-file source and 2 for the text-file source. It is set from the
    ''' option buttons in ComTUGI_Click, which must run before sMakeKantan reads it.
    ''' </summary>
    Dim pintClassSEL As Integer

    Private Sub sMakeKantan()

        Dim ret As Integer
        Dim i As Integer
        Dim strFile As String

        ' Both counters go up on every import, even when Meisyou matches none of the four
        ' categories.
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1

        ' A source-1 file whose last three characters are "ide" (any case) goes to funGetIdeFile2
        ' with no color pass here. Any other extension goes through subGetiddFILE and then
        ' subColCset.
        If Trim(Meisyou.Text) = "クラス" Then
            ItteModosi.sItteC(0)
            Select Case pintClassSEL
                Case 1
                    If LCase(VB.Right(TextJikanFile.Text, 3)) = "ide" Then
                        strFile = TextJikanFile.Text
                        Call FileInOut.funGetIdeFile2(strFile, " C    ")
                    Else
                        ret = FileInOut.subGetiddFILE(TextJikanFile.Text, " C    ")
                        Call subColCset()
                    End If
                Case 2
                    Call FileInOut.subClassGet(TextCSVFile.Text, 1)
                    Call subColCset()
            End Select
        End If

        ' For rooms, source 1 loads only "ide" files; any other extension loads nothing.
        If Trim(Meisyou.Text) = "教室" Then
            ItteModosi.sItteR(0)
            Select Case pintClassSEL
                Case 1
                    If LCase(VB.Right(TextJikanFile.Text, 3)) = "ide" Then
                        strFile = TextJikanFile.Text
                        Call FileInOut.funGetIdeFile2(strFile, "  R   ")
                    End If
                Case 2
                    Call FileInOut.subRoomGet(TextCSVFile.Text)
                    Call subColRset()
            End Select
        End If

        If Trim(Meisyou.Text) = "科目" Then
            ItteModosi.sItteL(0)
            Select Case pintClassSEL
                Case 1
                    If LCase(VB.Right(TextJikanFile.Text, 3)) = "ide" Then
                        strFile = TextJikanFile.Text
                        Call FileInOut.funGetIdeFile2(strFile, "   L  ")
                    Else
                        ret = FileInOut.subGetiddFILE(TextJikanFile.Text, "  L   ")
                        Call subColLset()
                    End If
                Case 2
                    Call FileInOut.subKamGet(TextCSVFile.Text)
                    Call subColLset()
            End Select
        End If

        If Trim(Meisyou.Text) = "先生" Then
            ItteModosi.sItteT(0)
            Select Case pintClassSEL
                Case 1
                    If LCase(VB.Right(TextJikanFile.Text, 3)) = "ide" Then
                        strFile = TextJikanFile.Text
                        Call FileInOut.funGetIdeFile2(strFile, "    T ")
                    Else
                        ret = FileInOut.subGetiddFILE(TextJikanFile.Text, "   T  ")
                        Call subColTset()
                    End If
                Case 2
                    Call FileInOut.subTeachGet(TextCSVFile.Text)
                    Call subColTset()
            End Select
            ' After teachers are loaded, sTanninSet runs for each class index from 1 to gintClass.
            ' With no classes, the loop is skipped.
            If gintClass > 0 Then
                For i = 1 To gintClass
                    Call MainAndSub.sTanninSet(i)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses two passes. First, each class gets the glngNENColor entry whose gstrNEN value (1 to 19)
    ''' equals its trimmed first attribute. Then, still-zero classes take glngColorTBL colors
    ''' grouped by the first character of their name.
    ''' </summary>
    Private Sub subColCset()
        Dim i As Integer
        Dim ChrCode As String
        Dim n As Integer
        'INドラッグ時、同じ色は同じにする
        Dim ItteC As Integer

        For ItteC = 1 To gintClass
            Class_Renamed(ItteC).lngColor = 0
            If Trim(Class_Renamed(ItteC).strZoku1) <> "" Then
                For i = 1 To 19
                    If Trim(Class_Renamed(ItteC).strZoku1) = gstrNEN(i) Then
                        Class_Renamed(ItteC).lngColor = glngNENColor(i)
                        Exit For
                    End If
                Next
            End If
        Next
        '同じ色でない場合
        ChrCode = ""
        ' Example for uncolored names "1A", "1B", "2A", "1C": n becomes 1, 1, 2, 3. Only adjacent
        ' names with the same first character share a color.
        n = 0
        For ItteC = 1 To gintClass
            If Class_Renamed(ItteC).lngColor = 0 Then
                If VB.Left(Class_Renamed(ItteC).strName, 1) <> ChrCode Then
                    ChrCode = VB.Left(Class_Renamed(ItteC).strName, 1)
                    n = n + 1
                    ' Wraps back to 1, so this pass uses only glngColorTBL(1) to (32) and never
                    ' index 0.
                    If n > 32 Then
                        n = 1
                    End If
                End If
                Class_Renamed(ItteC).lngColor = glngColorTBL(n)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same two-pass scheme as subColCset, applied to the gintRoom rooms.
    ''' </summary>
    Private Sub subColRset()
        Dim i As Integer
        Dim ChrCode As String
        Dim n As Integer
        'INドラッグ時、同じ色は同じにする
        Dim ItteC As Integer
        For ItteC = 1 To gintRoom
            Room(ItteC).lngColor = 0
            If Trim(Room(ItteC).strZoku1) <> "" Then
                For i = 1 To 19
                    If Trim(Room(ItteC).strZoku1) = gstrNEN(i) Then
                        Room(ItteC).lngColor = glngNENColor(i)
                        Exit For
                    End If
                Next
            End If
        Next

        '同じ色でない場合
        ChrCode = ""
        n = 0
        For ItteC = 1 To gintRoom
            If Room(ItteC).lngColor = 0 Then
                If VB.Left(Room(ItteC).strName, 1) <> ChrCode Then
                    ChrCode = VB.Left(Room(ItteC).strName, 1)
                    n = n + 1
                    If n > 32 Then
                        n = 1
                    End If
                End If
                Room(ItteC).lngColor = glngColorTBL(n)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first pass groups lessons by their trimmed second attribute, recording each new value in
    ''' gstrColor and counting distinct values in m. Lessons with an empty attribute stay at 0 for
    ''' the name-based pass.
    ''' </summary>
    Private Sub subColLset()
        Dim ChrCode As String
        Dim n As Integer
        Dim m As Integer

        'INドラッグ時、同じ色は同じにする
        Dim ItteC As Integer
        m = 0
        For n = 0 To 32
            gstrColor(n) = ""
        Next
        For ItteC = 1 To gintLesson
            Lesson(ItteC).lngColor = 0
            If Trim(Lesson(ItteC).strZoku2) <> "" Then
                ' Slot 0 stays empty and is compared only with non-empty text, so it never
                ' matches. Example: values "A", "B", "A" get glngColorTBL(1), (2), (1).
                For n = 0 To m
                    If Trim(Lesson(ItteC).strZoku2) = gstrColor(n) Then
                        Lesson(ItteC).lngColor = glngColorTBL(n)
                        Exit For
                    End If
                Next
                If Lesson(ItteC).lngColor = 0 Then
                    ' Once m reaches 32, every further new value overwrites slot 32 and takes its
                    ' color.
                    If m < 32 Then
                        m = m + 1
                    End If
                    gstrColor(m) = Trim(Lesson(ItteC).strZoku2)
                    Lesson(ItteC).lngColor = glngColorTBL(m)
                End If
            End If
        Next
        '同じ色でない場合
        ChrCode = ""
        ' Name-based colors continue after the attribute groups. With m = 2, the first name group
        ' gets glngColorTBL(3), and wrapping past 32 can reuse group colors.
        n = m
        For ItteC = 1 To gintLesson
            If Lesson(ItteC).lngColor = 0 Then
                If VB.Left(Lesson(ItteC).strName, 1) <> ChrCode Then
                    ChrCode = VB.Left(Lesson(ItteC).strName, 1)
                    n = n + 1
                    If n > 32 Then
                        n = 1
                    End If
                End If
                Lesson(ItteC).lngColor = glngColorTBL(n)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like subColLset but for teachers. It clears and refills the same global gstrColor
    ''' table.
    ''' </summary>
    Private Sub subColTset()
        Dim ChrCode As String
        Dim n As Integer
        Dim m As Integer

        'INドラッグ時、同じ色は同じにする
        Dim ItteC As Integer
        m = 0
        For n = 0 To 32
            gstrColor(n) = ""
        Next
        For ItteC = 1 To gintTeach
            Teach(ItteC).lngColor = 0
            If Trim(Teach(ItteC).strZoku2) <> "" Then
                For n = 0 To m
                    If Trim(Teach(ItteC).strZoku2) = gstrColor(n) Then
                        Teach(ItteC).lngColor = glngColorTBL(n)
                        Exit For
                    End If
                Next
                If Teach(ItteC).lngColor = 0 Then
                    If m < 32 Then
                        m = m + 1
                    End If
                    gstrColor(m) = Trim(Teach(ItteC).strZoku2)
                    Teach(ItteC).lngColor = glngColorTBL(m)
                End If
            End If
        Next
        '同じ色でない場合
        ChrCode = ""
        n = m
        For ItteC = 1 To gintTeach
            If Teach(ItteC).lngColor = 0 Then
                If VB.Left(Teach(ItteC).strName, 1) <> ChrCode Then
                    ChrCode = VB.Left(Teach(ItteC).strName, 1)
                    n = n + 1
                    If n > 32 Then
                        n = 1
                    End If
                End If
                Teach(ItteC).lngColor = glngColorTBL(n)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rooms use path kind 9 and every other category uses 8. An empty result leaves the current
    ''' text unchanged.
    ''' </summary>
    Private Sub ComCSVFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComCSVFile.Click

        Dim strFileName As String
        If Trim(Meisyou.Text) = "教室" Then
            strFileName = MainAndSub.fstrGetPathName(9, TextCSVFile.Text)
        Else
            strFileName = MainAndSub.fstrGetPathName(8, TextCSVFile.Text)
        End If
        If strFileName <> "" Then
            TextCSVFile.Text = strFileName
        End If
    End Sub

    Private Sub ComJikanFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComJikanFile.Click

        Dim strFileName As String
        ' The timetable file is browsed with path kind 3.
        strFileName = MainAndSub.fstrGetPathName(3, TextJikanFile.Text)
        If strFileName <> "" Then
            TextJikanFile.Text = strFileName
        End If
    End Sub

    Private Sub ComMae_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComMae_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Mode 2 makes FormClosing restore the menu mode saved at load and skip the full repaint.
        modeFLG = 2
        Me.Close()
    End Sub

    Private Sub ComTUGI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComTUGI_0.Click
        Dim Index As Integer = CInt(eventSender.Tag)

        ' Validation calls the Leave handler directly. A missing file makes that handler select
        ' the box's text, so SelectionLength > 0 signals failure and stops the import.
        If _OptClass_1.Checked Then
            pintClassSEL = 1
            If TextJikanFile.Text = "" Then
                MsgBox("読み込む時間割ファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComJikanFile.Focus()
                Exit Sub
            Else
                Call TextJikanFile_Leave(TextJikanFile, New System.EventArgs())
                If TextJikanFile.SelectionLength > 0 Then
                    ComJikanFile.Focus()
                    Exit Sub
                End If
            End If

        End If
        If _OptClass_2.Checked Then
            pintClassSEL = 2
            If TextCSVFile.Text = "" Then
                MsgBox("読み込むテキストファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイル名が未入力")
                ComCSVFile.Focus()
                Exit Sub
            Else
                Call TextCSVFile_Leave(TextCSVFile, New System.EventArgs())
                If TextCSVFile.SelectionLength > 0 Then
                    ComCSVFile.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' Must be set before the import so that the Close below is handled as a completed import.
        modeFLG = 0
        Call sMakeKantan()
        Me.Close()
    End Sub

    Private Sub frmMeisyoAdd_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' The design size is divided by the font ratio. With a ratio of 1.25, the height becomes
        ' CInt(142.4) = 142 and the width CInt(379.2) = 379.
        Me.Height = CInt(178 / GSngSysFntHRatio)
        Me.Width = CInt(474 / GSngSysFntHRatio)
        gintDAME = 1
        AtodeFLG = 0
        ' Saved so that a cancelled dialog can put the menu mode back.
        gintModeBAK = gintModeFLG
        My.Forms.mdi2019.Enabled = False
        Call My.Forms.frmAutoReport.Hide()
        ' While it stays 1, for example when the window's close box is used, FormClosing matches
        ' neither case. It then only re-enables the main window and repaints, leaving the menu
        ' mode unchanged.
        modeFLG = 1
    End Sub

    Private Sub frmMeisyoAdd_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim i As Integer

        ' A failing step in the restore sequence is skipped, so the main window is still
        ' re-enabled.
        On Error Resume Next

        Select Case modeFLG
            Case 2, 7
                gintModeFLG = gintModeBAK
                Call MainAndSub.subMenuSET()
                My.Forms.mdi2019.Enabled = True
                gintDAME = 0
                Call My.Forms.frmAutoReport.Show()
                Call My.Forms.frmAutoReport.frmAutoReport_Paint(My.Forms.frmAutoReport)
                Exit Sub
            Case 0, 6
                i = gintJyugyo + gintSJyugyo
                ' A completed import switches the menu to mode 2 and raises gintUpdateFlg.
                gintModeFLG = 2
                Call MainAndSub.subMenuSET()
                gintUpdateFlg = 1
        End Select
        ' Runs for modes 0 and 6 and for any unmatched mode. Unlike the cancel path, it also
        ' repaints all forms.
        gintDAME = 0
        My.Forms.mdi2019.Enabled = True
        Call MainAndSub.sfrmPaintALL()
        Call My.Forms.frmAutoReport.Show()
        Call My.Forms.frmAutoReport.frmAutoReport_Paint(My.Forms.frmAutoReport)

    End Sub

    Private Sub TextCSVFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextCSVFile.Leave
        ' The file is checked only when the text-file option is selected and focus has moved to
        ' Next. Leaving the box for any other control skips the check.
        If _OptClass_2.Checked And Me.ActiveControl.Name = "_ComTUGI_0" Then
            If Not basCommon.FileExists(TextCSVFile.Text) Then
                MsgBox("指定されたテキストデータファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                Call MainAndSub.Text_Sel(TextCSVFile)
            End If
        End If
    End Sub

    Private Sub TextJikanFile_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextJikanFile.Leave
        If _OptClass_1.Checked And Me.ActiveControl.Name = "_ComTUGI_0" Then
            If Not basCommon.FileExists(TextJikanFile.Text) Then
                MsgBox("指定された時間割データファイルは、存在しないか現在使用できません。参照ボタンを使って、別のファイルを指定してください。", MsgBoxStyle.OkOnly, "ファイルのエラー")
                Call MainAndSub.Text_Sel(TextJikanFile)
            End If
        End If
        ' Lets pending window messages be processed before control returns to ComTUGI_Click.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
