' Handles pointer movement over the timetable picture Pic1 in one of two ways. While a piece is
' held with the left button, it runs the placement check, redraws the guide rows and scrolls
' sideways near the edges. Otherwise it maps the pointer to a grid cell and sets a tooltip naming
' the teacher, class, subject and room stored there. The column comes from X / Xdiff and the row
' from Y / Ydiff, each shifted by the scroll offsets Xstart/Ystart and looked up in intNarabiD,
' intNarabiH and TenatblVI. The drag path needs TeDDS.sCC and TeDDS.sLL to be nonzero beforehand,
' because this handler only reads them.
Option Strict Off
Option Explicit On
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form

    'テキストにマウスポインタが乗った
    Private Sub Pic1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
        ' MouseButtons.Left is &H100000, so integer division gives 1 for left alone, 2 for right
        ' alone (&H200000) and 3 for both; only the value 1 enables dragging below.
        Dim Button As Integer = Control.MouseButtons \ &H100000
        ' CInt(True) is -1 in VB, so Abs turns a held Shift key into 1 and a released one into 0.
        Dim shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim idx As Integer = CInt(eventSender.Tag)

        Dim strTT1 As String
        Dim strTT2 As String

        Dim Y1 As Single
        Dim X1 As Single
        Dim yyy As Integer
        Dim gjj As Integer
        Dim ggj As Integer
        Dim ggjj As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ij As Integer
        Dim jj As Integer
        Dim jk As Integer
        Dim kk As Integer
        Dim Nend As Integer
        Dim HR1 As Integer
        Dim CNT1 As Integer
        Dim CNT2 As Integer
        Dim Ndspin As Integer
        Dim lngIIC1 As Integer
        ' Static, so it keeps its value across events; it blocks re-entry while DoEvents or
        ' Refresh below dispatch further MouseMove events before this one has finished.
        Static bMYfl As Boolean
        Dim By As Integer
        Dim Bx As Integer
        Dim C As Integer
        Dim x2 As Integer
        Dim T As Integer
        Dim NUM As Integer
        Dim lngITEM As Integer
        Dim lngCLASS As Integer
        Dim lngROOM As Integer

        If Not Me.Enabled Then Exit Sub
        If bMYfl Then Exit Sub
        ' A negative Y means the pointer is above the picture; releasing capture stops further
        ' moves from reaching this handler until the pointer re-enters.
        If Y < 0 Then
            Pic1.Capture = False
            Exit Sub
        End If
        ' Every later exit resets this flag. On Error Resume Next makes a failing lookup fall
        ' through to the next statement instead of leaving early, so those resets are still
        ' reached.
        bMYfl = True
        On Error Resume Next
        TeDDS.Shift = shift
        C = 0
        Y1 = curOptLesxM
        X1 = curOptLesyM
        NUM = 1

        '１．授業駒移動
        curOptLesxM = Int(X / Xdiff)
        If curOptLesxM < 0 Then curOptLesxM = 0
        curOptLesyM = Int(Y / Ydiff)
        ' CShort(CBool(n)) is -1 for any nonzero n and 0 for zero, so this gives curOptLesyMS +
        ' Ystart - 1 when a start row is set (3 and 5 give 7) and 0 otherwise.
        Nend = (1 - curOptLesyMS - Ystart) * CShort(CBool(curOptLesyMS))
        If Pic1.Image Is Nothing Then
            ClsP(Pic1)
            My.Application.DoEvents()
            bMYfl = False
        Else
            ' Draws straight onto the backing bitmap of Pic1; each path out of this branch
            ' disposes it.
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Pic1.Image)
            If TeDDS.sCC <> 0 And TeDDS.sLL <> 0 And Button = 1 Then
                ' A drag starts once the pointer leaves the start cell, nears the far right or
                ' bottom edge, or moves more than 10 units from (Xon, Yon) by Manhattan distance:
                ' from (100, 50) to (106, 55) is 11 and qualifies.
                If curOptLesxM <> curOptLesxMS Or curOptLesyM <> curOptLesyMS _
                Or X > 15 * Pic1.Width - Xdiff / 1.2 Or Y > 15 * Pic1.Height - Ydiff / 1.2 Or System.Math.Abs(Xon - X) + System.Math.Abs(Yon - Y) > 10 Then

                    ' The held piece's source is copied from TeDDS into TEACHTeNA, and the
                    ' destination day and hour are zeroed before the proposal check runs.
                    System.Windows.Forms.Cursor.Current = PictIcnDrg
                    TeachTeNaMode = 2
                    TEACHTeNA.intTEIAN = 0
                    TEACHTeNA.intSJ = TeDDS.sSJ
                    TEACHTeNA.intNum = TeDDS.sJJ
                    TEACHTeNA.intJnum = TeDDS.sjNUM
                    TEACHTeNA.intKnum = TeDDS.sKnum
                    TEACHTeNA.intLEN = TeDDS.sLEN
                    TEACHTeNA.intSDD = TeDDS.sDD
                    TEACHTeNA.intSHH = TeDDS.sHH
                    TEACHTeNA.intDDD = 0
                    TEACHTeNA.intDHH = 0

                    ' gintSIKO is forced to 1 only for the duration of sTeianGO; yyy holds the old
                    ' value so that it can be restored right after.
                    yyy = gintSIKO
                    gintSIKO = 1
                    sTeianGO(TEACHTeNA, TenaARI, AnnNo, AnnNo2)
                    gintSIKO = yyy
                    ' Every column from 0 to XMAX redraws row Nend with a third argument of 0; a
                    ' selective piece (sSJ = 2) repeats that call once per Sentaku entry. When
                    ' sCRLT is 2 and gSPFlgDG is 5, rows 1 to YMAX are also redrawn using fRGuide.
                    ' An sCRLT outside 1 to 4 redraws nothing.
                    For i = 0 To XMAX
                        If TeDDS.sCRLT = 4 Then
                            Call Disp1(i, Nend, 0, g)
                            If TeDDS.sSJ = 2 Then
                                '選択型の時
                                For gjj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(i, Nend, 0, g)
                                Next gjj
                            End If
                        ElseIf TeDDS.sCRLT = 1 Then
                            Disp1(i, Nend, 0, g)
                            If TeDDS.sSJ = 2 Then
                                '選択型の時
                                For gjj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(i, Nend, 0, g)
                                Next gjj
                            End If
                        ElseIf TeDDS.sCRLT = 3 Then
                            Disp1(i, Nend, 0, g)
                            If TeDDS.sSJ = 2 Then
                                '選択型の時
                                For gjj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(i, Nend, 0, g)
                                Next gjj
                            End If
                        ElseIf TeDDS.sCRLT = 2 Then
                            Disp1(i, Nend, 0, g)
                            If TeDDS.sSJ = 2 Then
                                '選択型の時
                                For gjj = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                                    Disp1(i, Nend, 0, g)
                                Next gjj
                            End If
                            If gSPFlgDG = 5 Then
                                '学年縦
                                For ggj = 1 To YMAX
                                    Disp1(i, ggj, fRGuide(i, ggj, TeDDS.sSJ, TeDDS.sJJ), g)
                                Next ggj
                            End If
                        End If
                    Next i
                    ' Auto-scroll happens only when at least one of gintJyugyo or gintSJyugyo is
                    ' nonzero and the left button is down.
                    If Not (gintJyugyo = 0 And gintSJyugyo = 0) Then
                        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                            ' Right - Left equals Width, so this fires within 0.6 cell of the
                            ' right edge (Width 600, Xdiff 40: X > 576) while the scrollbar can
                            ' still advance without passing its last full page.
                            If X + Xdiff * 0.6F + Pic1.Left > Pic1.Right And Hbar.Value + Hbar.LargeChange <= Hbar.Maximum Then
                                ' IntDRAGMOVE throttles scrolling: it counts 1, 2, 3 and scrolls
                                ' on the fourth qualifying move, then resets, so the view moves
                                ' one column per four events.
                                If IntDRAGMOVE > 2 Then
                                    Hbar.Value = Hbar.Value + 1
                                    subXDisp()
                                    Pic1.Refresh()
                                    IntDRAGMOVE = 0
                                Else
                                    IntDRAGMOVE = IntDRAGMOVE + 1
                                End If
                            ElseIf X < Xdiff * 1.6F And Hbar.Value - 1 >= Hbar.Minimum Then
                                If IntDRAGMOVE > 2 Then
                                    Hbar.Value = Hbar.Value - 1
                                    subXDisp()
                                    Pic1.Refresh()
                                    IntDRAGMOVE = 0
                                Else
                                    IntDRAGMOVE = IntDRAGMOVE + 1
                                End If
                            End If
                        End If
                    End If
                    g.Dispose()
                    bMYfl = False
                    ' Leaving here keeps the tooltip logic below from running while a piece is
                    ' being dragged.
                    Exit Sub
                End If
            End If
            '3．カーソル移動中８１版
            '第1表示優先順位入力
            jj = intNarabiD((1 - curOptLesxM - Xstart) * CShort(CBool(curOptLesxM)))
            jk = intNarabiH((1 - curOptLesxM - Xstart) * CShort(CBool(curOptLesxM)))
            kk = (1 - curOptLesyM - Ystart) * CShort(CBool(curOptLesyM))
            ' The same mapping applies to rows; anything outside 1 to the last index of TenatblVI,
            ' including header row 0, falls back to row 1.
            If kk < 1 Or kk > TenatblVI.Length - 1 Then
                kk = 1
            End If
            ' HR1 keeps the table row, because kk is passed into subiCTNSet and reassigned in
            ' several branches.
            HR1 = kk
            ' crltV chooses the table set read for this row: 4 uses InTeach/Teach, 1 uses InClass,
            ' 2 uses InRoom and 3 uses InLesson. Any other value leaves the tooltip unchanged.
            If TenatblVI(kk).crltV = 4 Then
                lngITEM = TenatblVI(kk).crltNumV
                If lngITEM <= gintTeach Then
                    ' intNum(0) is the number of entries in the cell; with more than one the
                    ' tooltip gets a suffix, e.g. 3 gives "、ほか 2", where Str adds the leading
                    ' space.
                    If InTeach(lngITEM).DDHH(jj, jk).intNum(0) > 1 Then
                        strTT2 = "、ほか" & Str(InTeach(lngITEM).DDHH(jj, jk).intNum(0) - 1)
                    Else
                        strTT2 = ""
                    End If
                    ' A zero intHOPT(1) marks an empty cell. The tooltip is cleared, then column
                    ' entry 0 shows fstrTTOpt, and a cell whose iNM is 90 shows "先生禁制".
                    If InTeach2(lngITEM).DDHH(jj, jk).intHOPT(1) = 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                        If jj = 0 Then
                            ToolTip1.SetToolTip(Pic1, fstrTTOpt(lngITEM))
                        Else
                            If Teach(lngITEM).iOPT.iNM(jj, jk) = 90 Then
                                ToolTip1.SetToolTip(Pic1, "先生禁制")
                            End If
                        End If
                    ElseIf InTeach2(lngITEM).DDHH(jj, jk).intHOPT(1) < 29 Then
                        '授業
                        lngIIC1 = 1
                        ' After this call C, gjj, yyy and ggjj are read as the room, lesson, JUGYO
                        ' and Sentaku indices for the label, and a positive yyy gates the text.
                        subiCTNSet(InTeach(lngITEM).DDHH(jj, jk), InTeach2(lngITEM).DDHH(jj, jk), lngIIC1, kk, C, gjj, lngITEM, yyy, ggjj)
                        If yyy > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(lngITEM).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Lesson(gjj).strName) & "、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        '内容
                        lngIIC1 = 1
                        subiCTNSet(InTeach(lngITEM).DDHH(jj, jk), InTeach2(lngITEM).DDHH(jj, jk), lngIIC1, kk, C, gjj, lngITEM, yyy, ggjj)
                        If ggjj > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(lngITEM).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Sentaku(ggjj).strName) & "(" & Trim(Lesson(gjj).strName) & ")、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            ElseIf TenatblVI(kk).crltV = 1 Then
                lngITEM = TenatblVI(kk).crltNumV
                lngCLASS = TenatblVI(kk).crltNumV
                If lngCLASS <= gintClass Then
                    If InClass(lngCLASS).DDHH(jj, jk).intNum(0) > 1 Then
                        strTT2 = "、ほか" & Str(InClass(lngCLASS).DDHH(jj, jk).intNum(0) - 1)
                    Else
                        strTT2 = ""
                    End If
                    If InClass2(lngCLASS).DDHH(jj, jk).intHOPT(1) = 0 Then
                        ToolTip1.SetToolTip(Pic1, "")
                        If jj = 0 Then
                            ToolTip1.SetToolTip(Pic1, fstrCCOpt(lngCLASS))
                        Else
                            ' For a class, an iNM of 0 is labelled "授業なし".
                            If Class_Renamed(lngCLASS).iOPT.iNM(jj, jk) = 0 Then
                                ToolTip1.SetToolTip(Pic1, "授業なし")
                            End If
                        End If
                    ElseIf InClass2(lngCLASS).DDHH(jj, jk).intHOPT(1) < 29 Then
                        lngIIC1 = 3
                        ' In the class branch the call's seventh argument is kk, so the teacher
                        ' name below is read through kk, not through the row index.
                        subiCTNSet(InClass(lngCLASS).DDHH(jj, jk), InClass2(lngCLASS).DDHH(jj, jk), lngIIC1, lngCLASS, C, gjj, kk, yyy, ggjj)
                        If yyy > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(kk).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(lngCLASS).strName) & "、科目:" & Trim(Lesson(gjj).strName) & "、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        lngIIC1 = 3
                        subiCTNSet(InClass(lngCLASS).DDHH(jj, jk), InClass2(lngCLASS).DDHH(jj, jk), lngIIC1, lngCLASS, C, gjj, kk, yyy, ggjj)
                        If ggjj > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(kk).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(lngCLASS).strName) & "、科目:" & Trim(Sentaku(ggjj).strName) & "(" & Trim(Lesson(gjj).strName) & ")、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            ElseIf TenatblVI(kk).crltV = 2 Then
                lngROOM = TenatblVI(kk).crltNumV
                ' Room and lesson rows describe only the first entry of the cell (NUM = 1);
                ' additional entries appear only as the "ほか" count.
                NUM = 1
                If lngROOM <= gintRoom Then
                    '科目が選択の時
                    If InRoom(lngROOM).DDHH(jj, jk).intNum(0) > 1 Then
                        strTT2 = "、ほか" & Str(InRoom(lngROOM).DDHH(jj, jk).intNum(0) - 1)
                    Else
                        strTT2 = ""
                    End If
                    lngIIC1 = 4
                    ' The names shown come from the JUGYO or Sentaku lookups below, which reassign
                    ' kk, C or lngROOM, gjj, HR1, yyy and ggjj after this call.
                    subiCTNSet(InRoom(lngROOM).DDHH(jj, jk), InRoom2(lngROOM).DDHH(jj, jk), lngIIC1, kk, lngROOM, gjj, HR1, yyy, ggjj)
                    If InRoom2(lngROOM).DDHH(jj, jk).intHOPT(NUM) < 29 Then
                        ' intNum(1) is used as a JUGYO index, whose CRLT fields supply class,
                        ' room, lesson and teacher for the label.
                        yyy = InRoom(lngROOM).DDHH(jj, jk).intNum(NUM)
                        kk = JUGYO(yyy).CRLT.intC
                        C = JUGYO(yyy).CRLT.intR
                        gjj = JUGYO(yyy).CRLT.intL
                        HR1 = JUGYO(yyy).CRLT.intT
                        ggjj = 0
                        If yyy > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(HR1).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Lesson(gjj).strName) & "、教室:" & Trim(Room(lngROOM).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        ' With NUM = 1, j stays 0 because intNum(1) equals ggjj, so gjj - j is 1
                        ' and the loop always takes the direct match test.
                        ggjj = InRoom(lngROOM).DDHH(jj, jk).intNum(NUM)
                        gjj = NUM
                        j = 0
                        For ij = 1 To NUM
                            If InRoom(lngROOM).DDHH(jj, jk).intNum(ij) <> ggjj Then j = j + 1
                        Next ij
                        ' Finds the first Sentaku entry whose room is this room and whose jFlg has
                        ' "○" at position intKnum(1).
                        For ij = 1 To Sentaku(ggjj).intCRLTMAX
                            If gjj - j > 1 Then
                                If InRoom2(lngROOM).DDHH(jj, jk).intJnum(NUM) = InRoom2(lngROOM).DDHH(jj, jk).intJnum(NUM - 1) Then
                                    gjj = gjj - 1
                                Else
                                    If lngROOM = Sentaku(ggjj).CRLT(ij).intR And Mid(Sentaku(ggjj).CRLT(ij).jFlg, InRoom(lngROOM).DDHH(jj, jk).intKnum(NUM), 1) = "○" Then Exit For
                                End If
                            Else
                                If lngROOM = Sentaku(ggjj).CRLT(ij).intR And Mid(Sentaku(ggjj).CRLT(ij).jFlg, InRoom(lngROOM).DDHH(jj, jk).intKnum(NUM), 1) = "○" Then Exit For
                            End If
                        Next ij
                        ' An unmatched loop leaves ij at intCRLTMAX + 1, so the last entry is used
                        ' instead.
                        If ij > Sentaku(ggjj).intCRLTMAX Then ij = Sentaku(ggjj).intCRLTMAX
                        kk = Sentaku(ggjj).CRLT(ij).intC
                        lngROOM = Sentaku(ggjj).CRLT(ij).intR
                        gjj = Sentaku(ggjj).CRLT(ij).intL
                        HR1 = Sentaku(ggjj).CRLT(ij).intT
                        yyy = 0
                        If ggjj > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(HR1).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Sentaku(ggjj).strName) & "(" & Trim(Lesson(gjj).strName) & ")、教室:" & Trim(Room(lngROOM).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            ElseIf TenatblVI(kk).crltV = 3 Then
                lngITEM = TenatblVI(kk).crltNumV
                NUM = 1
                ' The lesson branch mirrors the room branch, except that entries are matched on
                ' intL against the lesson index instead of on the room.
                If lngITEM <= gintLesson Then
                    If InLesson(lngITEM).DDHH(jj, jk).intNum(0) > 1 Then
                        strTT2 = "、ほか" & Str(InLesson(lngITEM).DDHH(jj, jk).intNum(0) - 1)
                    Else
                        strTT2 = ""
                    End If
                    lngIIC1 = 2
                    ' lngITEM stands in the lesson position of this call, and HR1 still holds the
                    ' table row at this point.
                    subiCTNSet(InLesson(lngITEM).DDHH(jj, jk), InLesson2(lngITEM).DDHH(jj, jk), lngIIC1, kk, C, lngITEM, HR1, yyy, ggjj)
                    If InLesson2(lngITEM).DDHH(jj, jk).intHOPT(NUM) < 29 Then
                        yyy = InLesson(lngITEM).DDHH(jj, jk).intNum(NUM)
                        kk = JUGYO(yyy).CRLT.intC
                        C = JUGYO(yyy).CRLT.intR
                        gjj = JUGYO(yyy).CRLT.intL
                        HR1 = JUGYO(yyy).CRLT.intT
                        ggjj = 0
                        If yyy > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(HR1).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Lesson(gjj).strName) & "、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    Else
                        ggjj = InLesson(lngITEM).DDHH(jj, jk).intNum(NUM)
                        gjj = NUM
                        j = 0
                        For ij = 1 To NUM
                            If InLesson(lngITEM).DDHH(jj, jk).intNum(ij) <> ggjj Then j = j + 1
                        Next ij
                        For ij = 1 To Sentaku(ggjj).intCRLTMAX
                            If gjj - j > 1 Then
                                If InLesson2(lngITEM).DDHH(jj, jk).intJnum(NUM) = InLesson2(lngITEM).DDHH(jj, jk).intJnum(NUM - 1) Then
                                    gjj = gjj - 1
                                Else
                                    If lngITEM = Sentaku(ggjj).CRLT(ij).intL And Mid(Sentaku(ggjj).CRLT(ij).jFlg, InLesson(lngITEM).DDHH(jj, jk).intKnum(NUM), 1) = "○" Then Exit For
                                End If
                            Else
                                If lngITEM = Sentaku(ggjj).CRLT(ij).intL And Mid(Sentaku(ggjj).CRLT(ij).jFlg, InLesson(lngITEM).DDHH(jj, jk).intKnum(NUM), 1) = "○" Then Exit For
                            End If
                        Next ij
                        ' As in the room branch, an unmatched search falls back to the last
                        ' Sentaku entry.
                        If ij > Sentaku(ggjj).intCRLTMAX Then ij = Sentaku(ggjj).intCRLTMAX
                        kk = Sentaku(ggjj).CRLT(ij).intC
                        C = Sentaku(ggjj).CRLT(ij).intR
                        gjj = Sentaku(ggjj).CRLT(ij).intL
                        HR1 = Sentaku(ggjj).CRLT(ij).intT
                        yyy = 0
                        If ggjj > 0 Then
                            ToolTip1.SetToolTip(Pic1, "先生:" & Trim(Teach(HR1).strName) & "、ｸﾗｽ:" & Trim(Class_Renamed(kk).strName) & "、科目:" & Trim(Sentaku(ggjj).strName) & "(" & Trim(Lesson(gjj).strName) & ")、教室:" & Trim(Room(C).strName) & strTT2)
                        Else
                            ToolTip1.SetToolTip(Pic1, "")
                        End If
                    End If
                Else
                    ToolTip1.SetToolTip(Pic1, "")
                End If
            End If
            ' Messages are pumped so the tooltip text appears (テキストの表示) when nothing is selected
            ' or sTC is 2, and only while gintOBIFLG is not positive.
            If (TeDDS.sCC = 0 And TeDDS.sTT = 0) Or TeDDS.sTC = 2 Then
                If gintOBIFLG <= 0 Then My.Application.DoEvents() 'テキストの表示
            End If
            g.Dispose()
            ' Clears any error swallowed by On Error Resume Next, so it does not remain in Err for
            ' code that checks it afterwards.
            Err.Clear()

            bMYfl = False
        End If
    End Sub

End Class
