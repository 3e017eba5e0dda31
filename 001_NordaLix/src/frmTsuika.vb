''' <summary>
''' A form edits four name lists (classes, rooms, lessons and teachers), one grid per tab, and
''' writes them back into the global arrays Class_Renamed, Room, Lesson and Teach. Shown fills each
''' grid from its array through the DGV*Load routines, with class and room names mirrored into the
''' combo columns TTan and LRoom. The apply button checks the first row of each grid and then calls
''' EditStruct, which rebuilds the arrays through the *ADD routines. When a count changed,
''' EditStruct masks the dependent arrays Jugyo, Sentaku and NOKORI. Complete records whether edits
''' were applied, and SFin keeps the combo synchronisation off while grids are being filled.
''' </summary>
Public Class frmTsuika
    ''' <summary>
    ''' Switches the form between two modes. When True, the sItte* calls, the counters and the
    ''' masking of dependent arrays are skipped, the current-tab checkbox and reload button are
    ''' hidden, and a successful apply closes the form.
    ''' </summary>
    Public Property Sinki() As Boolean = False
    Public Property BComp() As Boolean = False

    ''' <summary>
    ''' Constructing the form makes it an MDI child of mdi2019 and shows that parent window.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    ''' <summary>
    ''' Setting True also sets gintUpdateFlg to 1. Setting False leaves that flag as it was.
    ''' FormClosing reads this value to decide whether to warn about unapplied edits.
    ''' </summary>
    Public Property Complete() As Boolean
        Get
            Return BComp

        End Get
        Set(ByVal value As Boolean)
            BComp = value
            If BComp Then
                gintUpdateFlg = 1
            End If
        End Set
    End Property
    ''' <summary>
    ''' Late-bound: each control on the selected tab page that is a DBDataGridView gets one new
    ''' empty row.
    ''' </summary>
    Private Sub gyoTsuika_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gyoTsuika.Click
        For Each item In setTabs.SelectedTab.Controls
            If TypeOf item Is DBDataGridView Then
                item.Rows.Add()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each category flag starts from Replace and is then overwritten by its *ADD routine with
    ''' whether that category's count changed. A tab that ChkCurrent skips keeps the starting value,
    ''' which is False for the only call in this form.
    ''' </summary>
    Private Sub EditStruct(ByRef Replace As Boolean)
        Dim ClassC As Boolean = Replace
        Dim RoomC As Boolean = Replace
        Dim LessonC As Boolean = Replace
        Dim TeachC As Boolean = Replace
        ' With Replace set, work goes on only when gintGuideMSG is 0 and the user answers Yes. Any
        ' other answer, or a nonzero gintGuideMSG, returns before anything is rebuilt.
        If Replace Then
            If gintGuideMSG = 0 AndAlso MsgBox("置き換えを実行する場合、すでに登録された授業・選択授業の" & vbCrLf & "データは全て破棄されます。続行しますか？", _
              MsgBoxStyle.YesNoCancel, "イデアのＡＩ時間割 2019 Pro 体験版　") = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
            subUNLoadWithoutME("frmTsuika")
        End If
        If Not Sinki Then
            TesuCNT += 1
            ItteCount += 1
            gintUpdateFlg = 1
        End If
        ' Order matters in the all-tabs branch: ClassADD runs before TeachADD, because TeachADD
        ' matches teachers against the freshly rebuilt Class_Renamed names.
        If ChkCurrent.Checked Then
            Select Case setTabs.SelectedIndex
                Case 0
                    Call ClassADD(ClassC)
                Case 1
                    Call RoomADD(RoomC)
                Case 2
                    Call LessonADD(LessonC)
                Case 3
                    Call TeachADD(TeachC)
            End Select
        Else
            Call ClassADD(ClassC)
            Call RoomADD(RoomC)
            Call LessonADD(LessonC)
            Call TeachADD(TeachC)
        End If
        ' Replace becomes True if any category changed size. Only then, and outside Sinki mode,
        ' are the existing lesson data adjusted.
        If ClassC = True OrElse RoomC = True OrElse LessonC = True OrElse TeachC = True Then Replace = True
        If Replace AndAlso Sinki = False Then
            If gintJyugyo <> 0 OrElse gintSJyugyo <> 0 Then
                Dim iC As Integer
                Dim iR As Integer
                Dim iL As Integer
                MsgBox("元のデータと設定数が一致しないため、全ての授業と選択授業の設定項目の一部が消去されます。", MsgBoxStyle.Exclamation, "イデアのＡＩ時間割 2019 Pro 体験版　")
                Call sItteJ(0)
                Call sItteS(0)
                Call ReDimIN()
                Call ReDimIN2()
                Dim sINI As tblCRLT
                ' VB True is -1, so -(ClassC = False) is 1 for an unchanged category and 0 for a
                ' changed one. Example: the class count changed and the others did not, giving
                ' intC=0 and intR=intL=intT=1, so the multiplications below zero only the class
                ' references.
                sINI.intC = Math.Abs(-(ClassC = False))
                sINI.intR = Math.Abs(-(RoomC = False))
                sINI.intL = Math.Abs(-(LessonC = False))
                sINI.intT = Math.Abs(-(TeachC = False))
                ' Each lambda changes its element and returns it, and the returned array replaces
                ' the original. The change is therefore kept whatever the element type is.
                Sentaku = Array.ConvertAll(Sentaku, Function(tbg)
                                                        tbg.DeadOrAliveCRLT(sINI)
                                                        Return tbg
                                                    End Function)
                Jugyo = Array.ConvertAll(Jugyo, Function(tbj)
                                                    tbj.CRLT.intC *= sINI.intC
                                                    tbj.CRLT.intR *= sINI.intR
                                                    tbj.CRLT.intL *= sINI.intL
                                                    tbj.CRLT.intT *= sINI.intT
                                                    Return tbj
                                                End Function)
                NOKORI = Array.ConvertAll(NOKORI, Function(tbn)
                                                      tbn.intC *= sINI.intC
                                                      tbn.intR *= sINI.intR
                                                      tbn.intL *= sINI.intL
                                                      tbn.intT *= sINI.intT
                                                      Return tbn
                                                  End Function)
                ' Lessons start at index 1. A lesson with numMAX 0 has no slots to reset.
                ' Otherwise intDnum and intHnum are zeroed for slots 1 to numMAX.
                If gintJyugyo > 0 Then
                    For iC = 1 To gintJyugyo
                        If Jugyo(iC).JYU.numMAX = 0 Then Continue For
                        For iR = 1 To Jugyo(iC).JYU.numMAX
                            Jugyo(iC).JYU.intDnum(iR) = 0
                            Jugyo(iC).JYU.intHnum(iR) = 0
                        Next
                    Next
                End If
                If gintSJyugyo > 0 Then
                    For iL = 1 To gintSJyugyo
                        ' Selected entries are skipped when intCRLTMAX is 0 or below. The reset
                        ' loop itself runs over JYU.numMAX.
                        If Sentaku(iL).intCRLTMAX <= 0 Then Continue For
                        For iR = 1 To Sentaku(iL).JYU.numMAX
                            Sentaku(iL).JYU.intDnum(iR) = 0
                            Sentaku(iL).JYU.intHnum(iR) = 0
                        Next
                    Next
                End If
            End If
        End If
        ' Runs on every path that got past the confirmation, whether or not anything changed.
        sJSSETALL(False)
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Before applying, the first row of each grid to be applied is turned into comma-separated
    ''' text. It is rejected when it has a comma and an empty second field, for example "x,,y".
    ''' Rows(0) is read before the RowCount test; the RowsRemoved handler keeps at least two rows,
    ''' so it exists.
    ''' </summary>
    Private Sub BtnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReplace.Click
        Dim strError As String = ""
        Dim MyTmp As String = ""
        If ChkCurrent.Checked Then
            Select Case setTabs.SelectedIndex
                Case 0
                    MyTmp = FandS.DGVSTRconvRow(DGVclass.Rows(0)).Trim
                    If DGVclass.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                        strError = strError + "クラスの情報がありません。１件以上の情報を登録してください。" & vbCrLf
                    End If
                Case 1
                    MyTmp = FandS.DGVSTRconvRow(DGVroom.Rows(0)).Trim
                    If DGVroom.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                        strError = strError + "教室の情報がありません。　１件以上の情報を登録してください。" & vbCrLf
                    End If
                Case 2
                    MyTmp = FandS.DGVSTRconvRow(DGVLesson.Rows(0)).Trim
                    If DGVLesson.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                        strError = strError + "科目の情報がありません。　１件以上の情報を登録してください。" & vbCrLf
                    End If
                Case 3
                    MyTmp = FandS.DGVSTRconvRow(DGVteach.Rows(0)).Trim
                    If DGVteach.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                        strError = strError + "先生の情報がありません。　１件以上の情報を登録してください。"
                    End If
            End Select
        Else
            MyTmp = FandS.DGVSTRconvRow(DGVclass.Rows(0)).Trim
            If DGVclass.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                strError = strError + "クラスの情報がありません。１件以上の情報を登録してください。" & vbCrLf
            End If
            MyTmp = FandS.DGVSTRconvRow(DGVroom.Rows(0)).Trim
            If DGVroom.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                strError = strError + "教室の情報がありません。　１件以上の情報を登録してください。" & vbCrLf
            End If
            MyTmp = FandS.DGVSTRconvRow(DGVLesson.Rows(0)).Trim
            If DGVLesson.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                strError = strError + "科目の情報がありません。　１件以上の情報を登録してください。" & vbCrLf
            End If
            MyTmp = FandS.DGVSTRconvRow(DGVteach.Rows(0)).Trim
            If DGVteach.RowCount > 0 AndAlso MyTmp.Contains(",") AndAlso MyTmp.Split(","c)(1) = "" Then
                strError = strError + "先生の情報がありません。　１件以上の情報を登録してください。"
            End If
        End If

        ' The messages gather for every failing grid and are shown together, and nothing is
        ' applied when any grid failed.
        If strError <> "" Then
            MsgBox(strError, MsgBoxStyle.OkOnly, "情報の入力")
            Exit Sub
        End If
        ' Complete is set only after the rebuild. This also raises gintUpdateFlg, and it keeps
        ' FormClosing from asking again when Sinki mode closes the form below.
        EditStruct(False)
        Complete = True
        ' In Sinki mode, Yes opens the lesson and selected-lesson forms and No resets gintDAME.
        ' The form then closes either way. Outside Sinki mode it stays open for further edits.
        If Sinki Then
            If MsgBox("正しく適用されました。引き続き、授業の設定を行いますか？", MsgBoxStyle.YesNo, "問い合わせ") = MsgBoxResult.Yes Then
                frmJyugyo.Show()
                frmSJyugyo.Show()
            Else
                gintDAME = 0
            End If
            Me.Close()
        Else
            MsgBox("正しく適用されました。", MsgBoxStyle.OkOnly, "イデアのＡＩ時間割 2019 Pro 体験版　")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds Teach from the grid. The old count is kept so the ByRef result can report a change.
    ''' The arrays are cleared, slot 0 is reset and gintTeach starts at 0, so it counts from
    ''' scratch.
    ''' </summary>
    Private Sub TeachADD(ByRef Replace As Boolean)
        Dim iC As Integer
        Dim iR As Integer
        Dim intTeach As Integer = gintTeach
        Dim MyTmp As String
        If Not Sinki Then
            Call sItteT(0)
        End If
        Array.Clear(InTeach, 0, InTeach.Length)
        Array.Clear(InTeach2, 0, InTeach2.Length)
        Array.Clear(Teach, 0, Teach.Length)
        Teach(0) = New tblTeach(True)
        gintTeach = 0
        Dim Myary As String()
        For Each row As DataGridViewRow In DGVteach.Rows
            MyTmp = FandS.DGVSTRconvRow(row)
            Myary = MyTmp.Split(","c)
            ' Upper bound 10 gives exactly 11 fields. Shorter rows are padded with empty strings,
            ' and longer ones are cut. Example: "a,b" becomes "a,b" followed by nine more commas.
            ReDim Preserve Myary(10)
            MyTmp = ""
            Array.ForEach(Of String)(Myary, Sub(wwstr)
                                                MyTmp += "," + wwstr
                                            End Sub)
            MyTmp = MyTmp.Remove(0, 1)
            ' A row is skipped when all 11 fields are empty, or when its only text is the three
            ' fixed marker words, which are stripped before the test.
            If MyTmp <> ",,,,,,,,,," AndAlso MyTmp.Replace("連続可", "").Replace("非常勤", "").Replace("休憩不要", "") <> ",,,,,,,,,," Then
                Call subTeachGetPP(MyTmp)
                ' Cells 11 to 13 lie outside the padded text and are read directly. Empty or
                ' non-numeric cells store 0, and only a real Boolean True in cell 13 stores 1.
                If Not row.Cells(11).Value Is Nothing AndAlso IsNumeric(row.Cells(11).Value) Then
                    Teach(gintTeach).optMAX = CInt(row.Cells(11).Value)
                Else
                    Teach(gintTeach).optMAX = 0
                End If
                If Not row.Cells(12).Value Is Nothing AndAlso IsNumeric(row.Cells(12).Value) Then
                    Teach(gintTeach).optNJKN = CInt(row.Cells(12).Value)
                Else
                    Teach(gintTeach).optNJKN = 0
                End If
                If Not row.Cells(13).Value Is Nothing AndAlso TypeOf row.Cells(13).Value Is Boolean AndAlso row.Cells(13).Value = True Then
                    Teach(gintTeach).optONAJ = 1
                Else
                    Teach(gintTeach).optONAJ = 0
                End If
            End If
        Next
        ' Sizes the side arrays to gintTeach+2 slots, from 0 to gintTeach+1. Array.Clear left
        ' every kept slot at its default, so the two loops below rebuild each slot whose DDHH is
        ' Nothing.
        ReDim Preserve InTeach(gintTeach + 1)
        ReDim Preserve InTeach2(gintTeach + 1)
        For iC = 0 To InTeach2.Length - 1
            If InTeach2(iC).DDHH Is Nothing Then
                InTeach2(iC) = New tblIN2(True)
            End If
        Next
        For iC = 0 To InTeach.Length - 1
            If InTeach(iC).DDHH Is Nothing Then
                InTeach(iC) = New tblIN(True)
            End If
        Next
        GC.Collect()
        ' Links each teacher to the first class whose name matches the teacher's strZoku3. Both
        ' sides are trimmed and converted to narrow width, so full-width "１Ａ" matches "1A". The
        ' teacher stores the class index in intRoom, and the class stores the teacher's name in
        ' strZoku3.
        If gintClass > 0 Then
            For iR = 1 To gintTeach
                With Teach(iR)
                    For iC = 1 To gintClass
                        If StrConv(Trim(.strZoku3), vbNarrow) = StrConv(Trim(Class_Renamed(iC).strName), vbNarrow) Then
                            .intRoom = iC
                            Class_Renamed(iC).strZoku3 = Trim(.strName)
                            Exit For
                        End If
                    Next iC
                End With
            Next iR
        End If
        ' Only a count change counts. Example: 12 teachers before and 11 after gives True, while
        ' renaming one teacher in place gives False.
        Replace = Not (gintTeach = intTeach)
    End Sub

    ''' <summary>
    ''' Same rebuild pattern as TeachADD, with rows padded to 6 fields (upper bound 5) and blank
    ''' rows of five commas skipped.
    ''' </summary>
    Private Sub LessonADD(ByRef Replace As Boolean)
        Dim iC As Integer
        Dim intLesson As Integer = gintLesson
        Dim MyTmp As String
        If Not Sinki Then
            Call sItteL(0)
        End If
        Array.Clear(InLesson, 0, InLesson.Length)
        Array.Clear(InLesson2, 0, InLesson2.Length)
        Array.Clear(Lesson, 0, Lesson.Length)
        Lesson(0) = New tblLesson(True)
        gintLesson = 0
        Dim Myary As String()
        For Each row As DataGridViewRow In DGVLesson.Rows
            MyTmp = FandS.DGVSTRconvRow(row)
            Myary = MyTmp.Split(","c)
            ReDim Preserve Myary(5)
            MyTmp = ""
            Array.ForEach(Of String)(Myary, Sub(wwstr)
                                                MyTmp += "," + wwstr
                                            End Sub)
            MyTmp = MyTmp.Remove(0, 1)
            If MyTmp <> ",,,,," Then
                Call subKamGetPP(MyTmp)
            ' These checkbox reads sit inside the non-blank test, so blank rows set no flags. Each
            ' flag is only ever set to 1; there is no branch that writes 0.
            If row.Cells(6).Value = True Then
                Lesson(gintLesson).intNOCount = 1
            End If
            If row.Cells(7).Value = True Then
                Lesson(gintLesson).int2DayRun = 1
            End If
            If row.Cells(8).Value = True Then
                Lesson(gintLesson).int2NoAFTN = 1
            End If
            If row.Cells(9).Value = True Then
                Lesson(gintLesson).int2PerDay = 1
            End If
            End If
        Next
        ReDim Preserve InLesson(gintLesson + 1)
        ReDim Preserve InLesson2(gintLesson + 1)
        For iC = 0 To InLesson2.Length - 1
            If InLesson2(iC).DDHH Is Nothing Then
                InLesson2(iC) = New tblIN2(True)
            End If
        Next
        For iC = 0 To InLesson.Length - 1
            If InLesson(iC).DDHH Is Nothing Then
                InLesson(iC) = New tblIN(True)
            End If
        Next
        GC.Collect()
        Replace = Not (gintLesson = intLesson)
    End Sub

    ''' <summary>
    ''' Rooms are rebuilt into tblClass entries. Rows are not padded here, so only a row whose text
    ''' is exactly seven commas counts as blank.
    ''' </summary>
    Private Sub RoomADD(ByRef Replace As Boolean)
        Dim iC As Integer
        Dim iR As Integer
        Dim Errjudge As Boolean = False
        Dim intRoom As Integer = gintRoom
        Dim MyTmp As String
        If Not Sinki Then
            Call sItteR(0)
        End If
        Array.Clear(InRoom, 0, InRoom.Length)
        Array.Clear(InRoom2, 0, InRoom2.Length)
        Array.Clear(Room, 0, Room.Length)
        gintRoom = 0
        Room(0) = New tblClass(True)
        For Each row As DataGridViewRow In DGVroom.Rows
            MyTmp = FandS.DGVSTRconvRow(row)
            If MyTmp <> ",,,,,,," Then
                Call subRoomGetPP(MyTmp)
            End If
        Next
        ReDim Preserve InRoom(gintRoom + 1)
        ReDim Preserve InRoom2(gintRoom + 1)
        For iC = 0 To InRoom2.Length - 1
            If InRoom2(iC).DDHH Is Nothing Then
                InRoom2(iC) = New tblIN2(True)
            End If
        Next
        For iC = 0 To InRoom.Length - 1
            If InRoom(iC).DDHH Is Nothing Then
                InRoom(iC) = New tblIN(True)
            End If
        Next
        Call RoomValidation(Errjudge)

        GC.Collect()
        ' Reports a change when the room count differs. Otherwise the result is whatever
        ' RoomValidation set in Errjudge.
        Replace = If(gintRoom <> intRoom, True, Errjudge)
    End Sub

    ''' <summary>
    ''' Same rebuild pattern for classes. The row text is compared unpadded against four commas to
    ''' skip blank rows.
    ''' </summary>
    Private Sub ClassADD(ByRef Replace As Boolean)
        Dim iC As Integer
        Dim iR As Integer
        Dim intClass As Integer = gintClass
        Dim MyTmp As String
        If Not Sinki Then
            Call sItteC(0)
        End If
        Array.Clear(InClass, 0, InClass.Length)
        Array.Clear(InClass2, 0, InClass2.Length)
        Array.Clear(Class_Renamed, 0, Class_Renamed.Length)
        gintClass = 0
        Class_Renamed(0) = New tblClass(True)
        For Each row As DataGridViewRow In DGVclass.Rows
            MyTmp = FandS.DGVSTRconvRow(row)
            If MyTmp <> ",,,," Then
                Call subClassGetPP(MyTmp, 0)
            End If
        Next
        ReDim Preserve InClass(gintClass + 1)
        ReDim Preserve InClass2(gintClass + 1)
        For iC = 0 To InClass2.Length - 1
            If InClass2(iC).DDHH Is Nothing Then
                InClass2(iC) = New tblIN2(True)
            End If
        Next
        For iC = 0 To InClass.Length - 1
            If InClass(iC).DDHH Is Nothing Then
                InClass(iC) = New tblIN(True)
            End If
        Next
        GC.Collect()
        Replace = Not (gintClass = intClass)
    End Sub

    ''' <summary>
    ''' Works only on the selected tab, whatever ChkCurrent says. For the class and room grids, the
    ''' combo check afterwards drops the deleted names from TTan or LRoom.
    ''' </summary>
    Private Sub BtnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllClear.Click
        If MsgBox("編集中の内容は破棄され、元に戻せません。続行しますか？", MsgBoxStyle.YesNoCancel, "イデアのＡＩ時間割 2019 Pro 体験版　") = MsgBoxResult.Yes Then
            Select Case setTabs.SelectedIndex
                Case 0
                    DGVclass.SelectAll()
                    DGV_DeleteAll(DGVclass)
                    DGVComboCheck(TTan, 1, DGVclass)
                Case 1
                    DGVroom.SelectAll()
                    DGV_DeleteAll(DGVroom)
                    DGVComboCheck(LRoom, 1, DGVroom)
                Case 2
                    DGVLesson.SelectAll()
                    DGV_DeleteAll(DGVLesson)
                Case 3
                    DGVteach.SelectAll()
                    DGV_DeleteAll(DGVteach)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' With ChkCurrent unchecked, every grid is reloaded through frmtsuika_Paint instead of only
    ''' the current tab.
    ''' </summary>
    Private Sub BtnReLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnReLoad.Click
        If MsgBox("編集中の内容は破棄され、元に戻せません。続行しますか？", MsgBoxStyle.YesNoCancel, "イデアのＡＩ時間割 2019 Pro 体験版　") = MsgBoxResult.Yes Then
            Me.SuspendLayout()
            If ChkCurrent.Checked Then
                Select Case setTabs.SelectedIndex
                    Case 0
                        ' Clearing the rows drops the edited rows before reloading. The combo
                        ' list is reset to the blank item first because the load inserts names
                        ' from index 1 onward.
                        DGVclass.Rows.Clear()
                        TTan.Items.Clear()
                        TTan.Items.Add("　")
                        Call DGVclassLoad()
                    Case 1
                        DGVroom.Rows.Clear()
                        LRoom.Items.Clear()
                        LRoom.Items.Add("　")
                        Call DGVroomLoad()
                    Case 2
                        DGVLesson.Rows.Clear()
                        Call DGVlessonLoad()
                    Case 3
                        DGVteach.Rows.Clear()
                        Call DGVteachLoad()
                End Select
            Else
                frmtsuika_Paint()
            End If
            Me.ResumeLayout(True)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the checkbox caption naming the current tab, and focuses that tab's first control.
    ''' </summary>
    Private Sub setTabs_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles setTabs.Selected
        ChkCurrent.Text = e.TabPage.Text & "のタブのみ適用する"
        If e.TabPage.Controls.Count > 0 Then e.TabPage.Controls(0).Select()
    End Sub

    ''' <summary>
    ''' The tabs are owner-drawn. e.State is compared for equality with Selected, so a state that
    ''' also carries other flags is drawn with the unselected colours.
    ''' </summary>
    Private Sub setTabs_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles setTabs.DrawItem
        Dim g As Graphics = e.Graphics
        Dim fontBrush As Brush
        Dim backBrush As Brush
        If e.State = DrawItemState.Selected Then
            fontBrush = Brushes.White
            backBrush = Brushes.DarkCyan
        Else
            fontBrush = Brushes.Black
            backBrush = SystemBrushes.Control
        End If

        g.FillRectangle(backBrush, e.Bounds)
        ' The text is placed by offsets from the centre of the tab. x = centre -
        ' size/GSngSysFntHRatio*1.7. In y, the -(condition) terms choose a divisor of 1.6 when
        ' selected and 2.0 otherwise. Example: 9pt with ratio 1 gives x = centre - 15.3, and y =
        ' centre - 5.625 selected or centre - 4.5 unselected.
        g.DrawString(Me.setTabs.TabPages(e.Index).Text, Me.setTabs.TabPages(e.Index).Font, fontBrush, _
            New RectangleF(New Point(CInt(e.Bounds.X + e.Bounds.Width / 2 - Me.setTabs.TabPages(e.Index).Font.SizeInPoints / GSngSysFntHRatio * 1.7F),
                                     CInt(e.Bounds.Y + e.Bounds.Height / 2 - Me.setTabs.TabPages(e.Index).Font.SizeInPoints / GSngSysFntHRatio / (1.6F * -(e.State = DrawItemState.Selected) + 2.0F * -(e.State <> DrawItemState.Selected)))), e.Bounds.Size))

    End Sub
    ''' <summary>
    ''' Fills one grid row per class plus one blank row. SFin is False during the fill so
    ''' CellValueChanged does not run the combo check for each cell. Each name is inserted into TTan
    ''' at its class index; callers that clear TTan first re-add the blank item at 0, since
    ''' inserting at iC needs iC existing items.
    ''' </summary>
    Private Sub DGVclassLoad()
        DGVclass.SuspendLayout()
        DGVclass.RowCount = gintClass + 1
        Dim iC As Integer
        SFin = False
        For iC = 1 To gintClass
            DGVclass.Rows(iC - 1).Cells(0).Value = Class_Renamed(iC).strZoku2
            DGVclass.Rows(iC - 1).Cells(1).Value = Trim(Class_Renamed(iC).strName)
            DGVclass.Rows(iC - 1).Cells(2).Value = Trim(Class_Renamed(iC).strName1)
            DGVclass.Rows(iC - 1).Cells(3).Value = Trim(Class_Renamed(iC).strName2)
            ' The grade is written only when the cGaku combo lists it. An unlisted value in a
            ' combo cell would raise a grid data error.
            If cGaku.Items.Contains(Trim(Class_Renamed(iC).strZoku1)) Then
                DGVclass.Rows(iC - 1).Cells(4).Value = Trim(Class_Renamed(iC).strZoku1)
            End If
            TTan.Items.Insert(iC, Class_Renamed(iC).strName)
        Next
        SFin = True
        ' An empty list still shows two rows, the same minimum the RowsRemoved handler keeps.
        If gintClass = 0 Then
            DGVclass.RowCount = 2
        End If
        Call DGVComboCheck(TTan, 1, DGVclass)
        DGVclass.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Room version of DGVclassLoad. It also writes intLEN to cell 5 and strZoku3 to cell 7, and
    ''' puts the room names into LRoom.
    ''' </summary>
    Private Sub DGVroomLoad()
        DGVroom.SuspendLayout()
        DGVroom.RowCount = gintRoom + 1
        Dim iC As Integer
        SFin = False
        For iC = 1 To gintRoom
            DGVroom.Rows(iC - 1).Cells(0).Value = Room(iC).strZoku2
            DGVroom.Rows(iC - 1).Cells(1).Value = Trim(Room(iC).strName)
            DGVroom.Rows(iC - 1).Cells(2).Value = Trim(Room(iC).strName1)
            DGVroom.Rows(iC - 1).Cells(3).Value = Trim(Room(iC).strName2)
            If rGaku.Items.Contains(Trim(Room(iC).strZoku1)) Then
                DGVroom.Rows(iC - 1).Cells(4).Value = Trim(Room(iC).strZoku1)
            End If
            DGVroom.Rows(iC - 1).Cells(5).Value = Room(iC).intLEN
            DGVroom.Rows(iC - 1).Cells(7).Value = Room(iC).strZoku3
            LRoom.Items.Insert(iC, Room(iC).strName)
        Next
        SFin = True
        If gintRoom = 0 Then
            DGVroom.RowCount = 2
        End If
        Call DGVComboCheck(LRoom, 1, DGVroom)
        DGVroom.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Unlike the class and room loads, this does not toggle SFin.
    ''' </summary>
    Private Sub DGVlessonLoad()
        DGVLesson.SuspendLayout()
        DGVLesson.RowCount = gintLesson + 1
        Dim iC As Integer
        For iC = 1 To gintLesson
            DGVLesson.Rows(iC - 1).Cells(0).Value = Lesson(iC).strZoku2

            DGVLesson.Rows(iC - 1).Cells(1).Value = Trim(Lesson(iC).strName)
            DGVLesson.Rows(iC - 1).Cells(2).Value = Trim(Lesson(iC).strName1)
            DGVLesson.Rows(iC - 1).Cells(3).Value = Trim(Lesson(iC).strName2)
            If LGaku.Items.Contains(Trim(Lesson(iC).strZoku1)) Then
                DGVLesson.Rows(iC - 1).Cells(4).Value = Trim(Lesson(iC).strZoku1)
            End If
            ' intRoom is an index into Room. Index 0 gives the placeholder entry that RoomADD
            ' recreates in slot 0.
            DGVLesson.Rows(iC - 1).Cells(5).Value = Trim(Room(Lesson(iC).intRoom).strName)
            If Lesson(iC).intNOCount = 1 Then
                DGVLesson.Rows(iC - 1).Cells(6).Value = True
            End If
            If Lesson(iC).int2DayRun = 1 Then
                DGVLesson.Rows(iC - 1).Cells(7).Value = True
            End If
            If Lesson(iC).int2NoAFTN = 1 Then
                DGVLesson.Rows(iC - 1).Cells(8).Value = True
            End If
            If Lesson(iC).int2PerDay = 1 Then
                DGVLesson.Rows(iC - 1).Cells(9).Value = True
            End If

        Next
        If gintLesson = 0 Then
            DGVLesson.RowCount = 2
        End If
        DGVLesson.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Needs TTan filled first. Since TTan holds a blank at 0 and class i at index i, the class
    ''' index stored in intRoom selects that class's name. An index past the end leaves cell 5
    ''' empty.
    ''' </summary>
    Private Sub DGVteachLoad()
        DGVteach.SuspendLayout()
        DGVteach.RowCount = gintTeach + 1
        Dim iC As Integer
        For iC = 1 To gintTeach
            DGVteach.Rows(iC - 1).Cells(0).Value = Trim(Teach(iC).strName)
            DGVteach.Rows(iC - 1).Cells(1).Value = Trim(Teach(iC).strName1)
            DGVteach.Rows(iC - 1).Cells(2).Value = Trim(Teach(iC).strName2)
            DGVteach.Rows(iC - 1).Cells(3).Value = Teach(iC).strZoku2

            If TGaku.Items.Contains(Trim(Teach(iC).strZoku1)) Then
                DGVteach.Rows(iC - 1).Cells(4).Value = Trim(Teach(iC).strZoku1)
            End If
            If TTan.Items.Count > Teach(iC).intRoom Then
                DGVteach.Rows(iC - 1).Cells(5).Value = TTan.Items(Teach(iC).intRoom)
            End If
            DGVteach.Rows(iC - 1).Cells(6).Value = Teach(iC).strZoku4
            If Teach(iC).strZoku5 = "非常勤" Then
                DGVteach.Rows(iC - 1).Cells(7).Value = "非常勤"
            End If
            If Teach(iC).optRENZOK = 1 Then
                DGVteach.Rows(iC - 1).Cells(8).Value = True
            End If
            If Teach(iC).opt1JKN = 1 Then
                DGVteach.Rows(iC - 1).Cells(9).Value = True
            End If
            DGVteach.Rows(iC - 1).Cells(10).Value = Teach(iC).strZoku6
            If Teach(iC).optMAX > 0 Then
                DGVteach.Rows(iC - 1).Cells(11).Value = Teach(iC).optMAX
            Else
                DGVteach.Rows(iC - 1).Cells(11).Value = 0
            End If
            If Teach(iC).optNJKN > 0 Then
                DGVteach.Rows(iC - 1).Cells(12).Value = Teach(iC).optNJKN
            Else
                DGVteach.Rows(iC - 1).Cells(12).Value = 0
            End If
            DGVteach.Rows(iC - 1).Cells(13).Value = Teach(iC).optONAJ > 0
        Next
        If gintTeach = 0 Then
            DGVteach.RowCount = 2
        End If
        DGVteach.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Reloads all four grids. The combo lists are reset to just the blank item, and class loads
    ''' before teacher so that TTan is ready.
    ''' </summary>
    Public Sub frmtsuika_Paint()
        Me.SuspendLayout()
        DGVLesson.Rows.Clear()
        DGVteach.Rows.Clear()
        DGVroom.Rows.Clear()
        DGVclass.Rows.Clear()
        TTan.Items.Clear()
        LRoom.Items.Clear()
        TTan.Items.Add("　")
        LRoom.Items.Add("　")
        Call DGVclassLoad()
        Call DGVroomLoad()
        Call DGVlessonLoad()
        Call DGVteachLoad()
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Fills the four grade combo columns through sComb2Set, and gives every grid the shared PopDGV
    ''' context menu.
    ''' </summary>
    Private Sub frmTsuika_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call sComb2Set(cGaku, "")
        Call sComb2Set(rGaku, "")
        Call sComb2Set(TGaku, "")
        Call sComb2Set(LGaku, "")
        DGVclass.ContextMenuStrip = mdi2019.PopDGV
        DGVroom.ContextMenuStrip = mdi2019.PopDGV
        DGVLesson.ContextMenuStrip = mdi2019.PopDGV
        DGVteach.ContextMenuStrip = mdi2019.PopDGV
    End Sub
    ''' <summary>
    ''' SFin is forced True after all four loads, since the lesson and teacher loads do not set it.
    ''' </summary>
    Public Sub frmTsuika_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call DGVclassLoad()
        Call DGVroomLoad()
        Call DGVlessonLoad()
        Call DGVteachLoad()
        SFin = True
        ' Outside Sinki mode, column reordering is turned off and, when gintGuideMSG is 0, a
        ' notice is shown. In Sinki mode the current-tab and reload controls are hidden, so apply
        ' always covers all four tabs.
        If Not Sinki Then
            If gintGuideMSG = 0 Then
                MsgBox("ここでは名称の設定を行います。色や禁制などの各種個別の設定情報は失われます。", MsgBoxStyle.OkOnly, "イデアのＡＩ時間割 2019 Pro 体験版　")
            End If
            DGVclass.AllowUserToOrderColumns = False
            DGVroom.AllowUserToOrderColumns = False
            DGVLesson.AllowUserToOrderColumns = False
            DGVteach.AllowUserToOrderColumns = False
        Else
            ChkCurrent.Visible = False
            BtnReLoad.Visible = False
        End If
        setTabs.SelectedTab = TabPage1
        DGVclass.Select()
    End Sub

    ''' <summary>
    ''' In Sinki mode gintDAME is reset before closing; FormClosing then resets it again.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        If Sinki Then gintDAME = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' False until the first class or room load finishes, and again while those loads fill cells.
    ''' DGVComboCheck and the CellValueChanged handlers do nothing while it is False.
    ''' </summary>
    Private SFin As Boolean

    Private Sub DGVclass_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVclass.CellValueChanged
        ' Only the name column (1) of real rows triggers the check. The header row raises RowIndex
        ' -1.
        If SFin = True AndAlso e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            Call DGVComboCheck(TTan, 1, DGVclass)
        End If
    End Sub
    ''' <summary>
    ''' コンボボックスの項目をチェックし、一度無効な値が入力されたコンボ値が含まれていた場合には、全てに消去の反映の指示を行います。
    ''' </summary>
    ''' <param name="CMB">対象となるコンボボックスカラム</param>
    ''' <param name="ColumnIndex">情報検索対象となるカラムNO</param>
    ''' <param name="DGVRef">対象となるDGV</param>
    Private Function DGVComboCheck(ByRef CMB As DataGridViewComboBoxColumn, ByVal ColumnIndex As Short, ByVal DGVRef As DataGridView) As Boolean
        ' Skipped while grids are being filled.
        If Not SFin Then Exit Function
        Dim iR As Integer
        Dim wary As New ArrayList({})
        Dim nary As New ArrayList({})
        ' Collects every value of the source column into wary. Any value missing from the combo
        ' list is inserted at position iR+1 when that is below the item count, otherwise at 0.
        ' Example: with 3 items, a new name in row 1 goes to index 2, while one in row 5 goes to
        ' index 0.
        For iR = 0 To DGVRef.RowCount - 1
            wary.Add(DGVRef.Item(ColumnIndex, iR).Value)
            If Not DGVRef.Item(ColumnIndex, iR).Value Is Nothing AndAlso Not CMB.Items.Contains(DGVRef.Item(ColumnIndex, iR).Value) Then
                CMB.Items.Insert((iR + 1) * -(iR + 1 < CMB.Items.Count), DGVRef.Item(ColumnIndex, iR).Value)
            End If
        Next
        ' Walks the grid that owns the combo column. A cell whose value is not listed, or that
        ' names an entry no longer in the source column, is reset to its style's NullValue.
        With DirectCast(CMB.DataGridView, DBDataGridView)
            For iR = 0 To .RowCount - 1
                If Not .Item(CMB.Index, iR).Value Is Nothing AndAlso .Item(CMB.Index, iR).Value <> "" AndAlso Not CMB.Items.Contains(.Item(CMB.Index, iR).Value) Then
                    .Item(CMB.Index, iR).Value = .Item(CMB.Index, iR).Style.NullValue
                ElseIf Not .Item(CMB.Index, iR).Value Is Nothing AndAlso .Item(CMB.Index, iR).Value <> "" AndAlso CMB.Items.Contains(.Item(CMB.Index, iR).Value) AndAlso Not wary.Contains(.Item(CMB.Index, iR).Value) Then
                    .Item(CMB.Index, iR).Value = .Item(CMB.Index, iR).Style.NullValue
                    nary.Add(.Item(CMB.Index, iR).Value)
                End If
            Next
        End With
        ' Any list item that is not blank (full-width space, space or empty) and no longer appears
        ' in the source column is queued for removal.
        For Each num In CMB.Items
            If Not num Is Nothing AndAlso num <> "　" AndAlso num <> " " AndAlso num <> "" AndAlso Not wary.Contains(num) Then nary.Add(num)
        Next
        For Each num In nary
            CMB.Items.Remove(num)
        Next
        ' One blank item is removed and re-inserted, so a blank sits at index 0, where the load
        ' routines expect it.
        CMB.Items.Remove("　")
        CMB.Items.Insert(0, "　")
    End Function

    ''' <summary>
    ''' Column 5 (intLEN) must be an integer from 1 to 10. Empty, non-numeric or out-of-range input
    ''' becomes 1; for example "0", "12" and "abc" all become 1. That write raises this event again,
    ''' and the second pass accepts it.
    ''' </summary>
    Private Sub DGVroom_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVroom.CellValueChanged
        If Not SFin OrElse e.RowIndex < 0 Then Exit Sub
        Dim NUM As Integer = 0
        Select Case e.ColumnIndex
            Case 5
                If DGVroom.Item(e.ColumnIndex, e.RowIndex).Value Is Nothing OrElse Not Integer.TryParse(DGVroom.Item(e.ColumnIndex, e.RowIndex).Value, NUM) OrElse Not (0 < NUM AndAlso NUM <= 10) Then
                    DGVroom.Item(e.ColumnIndex, e.RowIndex).Value = 1
                End If
        End Select
        If e.ColumnIndex = 1 Then
            Call DGVComboCheck(LRoom, 1, DGVroom)
        End If
    End Sub

    ''' <summary>
    ''' Pasting or deleting can change many names at once, so the room list in LRoom is
    ''' re-synchronised.
    ''' </summary>
    Private Sub DGVroom_Pasted() Handles DGVroom.Pasted
        Call DGVComboCheck(LRoom, 1, DGVroom)
    End Sub

    Private Sub DGVroom_Deleted() Handles DGVroom.Deleted
        Call DGVComboCheck(LRoom, 1, DGVroom)
    End Sub

    ''' <summary>
    ''' Same re-synchronisation of TTan for the class grid.
    ''' </summary>
    Private Sub DGVclass_Pasted() Handles DGVclass.Pasted
        Call DGVComboCheck(TTan, 1, DGVclass)
    End Sub

    Private Sub DGVclass_Deleted() Handles DGVclass.Deleted
        Call DGVComboCheck(TTan, 1, DGVclass)
    End Sub

    ''' <summary>
    ''' Closing here goes through FormClosing, which asks when edits are unapplied.
    ''' </summary>
    Private Sub ComClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a close by the user is questioned, and only while Complete is False; No cancels the
    ''' close. gintDAME is reset even when the close is cancelled.
    ''' </summary>
    Private Sub frmTsuika_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If Not Complete AndAlso MsgBox("変更が反映されないまま画面が閉じられようとしています。編集を中止しますか？", MsgBoxStyle.YesNo, "イデアのＡＩ時間割 2019 Pro 体験版　") = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
        gintDAME = 0
    End Sub

    ''' <summary>
    ''' Any finished edit in the teacher or lesson grid marks the form as not applied, without
    ''' touching gintUpdateFlg.
    ''' </summary>
    Private Sub DGVteach_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVteach.CellEndEdit, DGVLesson.CellEndEdit
        Complete = False
    End Sub

    ''' <summary>
    ''' Handling DataError at all stops the grid's default error dialog. The class and teacher grids
    ''' set Cancel True, and the room and lesson grids set it False.
    ''' </summary>
    Private Sub DGVclass_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVclass.DataError
        e.Cancel = True
    End Sub

    Private Sub DGVroom_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVroom.DataError
        e.Cancel = False
    End Sub

    Private Sub DGVLesson_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVLesson.DataError
        e.Cancel = False
    End Sub
    Private Sub DGVteach_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVteach.DataError
        e.Cancel = True
    End Sub

    Private Sub DGVroom_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVroom.CellEndEdit
        Complete = False
    End Sub

    Private Sub DGVclass_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVclass.CellEndEdit
        Complete = False
    End Sub

    ''' <summary>
    ''' One handler serves all four grids, so sender, used late-bound, is whichever grid lost rows.
    ''' </summary>
    Private Sub DGVclass_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DGVclass.RowsRemoved, DGVroom.RowsRemoved, DGVLesson.RowsRemoved, DGVteach.RowsRemoved
        ' At least two rows are kept after any removal in the four grids, but not while the
        ' window is being disposed, when the grids drop their columns too.
        If (sender.RowCount = 1 OrElse sender.RowCount = 0) AndAlso Not Disposing Then
            sender.RowCount = 2
        End If
    End Sub
End Class
