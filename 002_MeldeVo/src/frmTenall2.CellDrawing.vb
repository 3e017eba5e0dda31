' Draws the cells of the timetable views held in Pic1, Pic2 and Pic3, and opens the matching
' teacher or class window when Pic2 is double-clicked. Disp1 draws one cell of the Pic1 grid,
' Disp2 one cell of the single-row strip in Pic2, and Disp0 the whole strip of remaining lessons
' in Pic3. Each cell is drawn in two steps. First, siCRLTJSClear is called and a lookup fills the
' shared form fields iSJ, iJJ, iSS, iCC, iRR_Renamed, iLL and iTT from the slot's lesson or
' elective. The text step then reads those fields. Positions come from form-level state (Xdiff,
' Ydiff, aida, iLcnt, and the scroll starts Xstart, Ystart and Nstart), and all drawing goes
' through PRFLMaker, PRLNMaker, PRcaMaker and PSTRMaker on the Graphics passed in.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Friend Class frmTenall2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws cell i of the Pic2 strip for the entry chosen by j. Column 0 holds the entry's name
    ''' and the other columns hold the lesson in slot i + Xstart - 1. In this method Option1_1 and
    ''' Option1_2 both mean the teacher view, and any other option means the class view.
    ''' </summary>
    Sub Disp2(ByVal i As Short, ByVal j As Short, ByVal GRP As Graphics)

        Dim L As Short
        Dim dx As Integer
        Dim dxGyo As Short
        Dim dxRetu As Short
        Dim ii As Short

        Dim DayK_Renamed As Short

        Dim jj As Short
        Dim ss As Short
        Dim M As Short
        Dim n As Short
        Dim n2 As Short

        Dim dK As Short
        Dim iK As Short
        Dim iKH As Short

        Dim Syear As String
        Dim SDay As String
        Dim Syobi As String

        Dim jjj As Short

        ' A j of 0 means there is nothing to show, so the whole strip is cleared instead of
        ' drawing a cell.
        If j = 0 Then
            Call ClsP(Pic2)
            Exit Sub
        End If


        ' subiCTNINC is given the original j before j is overwritten with iCTN(1) inside the loop,
        ' so this call must come first.
        Call subiCTNINC(j)


        Pic3.ForeColor = System.Drawing.ColorTranslator.FromOle(0)

        ' The loop runs once with n = 1, so every Pic2.Height * (n - 1) term is 0 and the cell
        ' spans the full height of Pic2.
        For n = 1 To 1

            j = iCTN(n)

            ' The name column gets a light grey background and a grey frame before anything else
            ' is checked, so it is framed even when a later check exits early.
            If i = 0 Then
                PRFLMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)) - aida, ((i + 1) * Xdiff) - aida, (Pic2.Height * n) - aida, RGB(240, 240, 240))
                PRLNMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)) - aida, ((i + 1) * Xdiff) - aida, (Pic2.Height * n) - aida, QBColor(8), 2)
            End If

            dx = 0
            ' In VB, True is -1, so for i > 0 this gives i + Xstart - 1, and for i = 0 it gives 0.
            ' For example, i = 3 with Xstart = 5 gives (1 - 3 - 5) * -1 = 7.
            dK = (1 - i - Xstart) * (i <> 0)

            ' Slot numbers from 226 up are dropped here. The checks below also drop 225 by testing
            ' dK > 224.
            If dK >= 226 Then Exit Sub

            ' The slot number is turned into the day (dxGyo) and the period (dxRetu) that index
            ' the per-slot tables. Disp1 uses the same pair for gstrDay and gstrHour.
            dxGyo = intNarabiD(dK)
            dxRetu = intNarabiH(dK)

            L = j
            ss = j

            ' The entry number must lie between 1 and the teacher count (or the class count in the
            ' class view), otherwise nothing more is drawn. The first two branches are identical
            ' because both options use the teacher tables.
            If _Option1_1.Checked = True Then
                If L = 0 Or L > 定義.gintTeach Or dK > 224 Then
                    Exit Sub
                End If
            ElseIf _Option1_2.Checked = True Then
                If L = 0 Or L > 定義.gintTeach Or dK > 224 Then
                    Exit Sub
                End If
            Else
                If ss = 0 Or ss > 定義.gintClass Or dK > 224 Then
                    Exit Sub
                End If
            End If

            ' Lesson cells on even days get a light grey frame and all other cells a black one, so
            ' neighbouring days can be told apart.
            If i > 0 And dxGyo Mod 2 = 0 Then
                PRLNMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)), ((i + 1) * Xdiff), (Pic2.Height * n), RGB(240, 240, 240), 2)
            Else
                PRLNMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)), ((i + 1) * Xdiff), (Pic2.Height * n), RGB(0, 0, 0), 2)
            End If

            ss = L

            ' A negative slot or entry number gets a blank white cell with a grey frame, and the
            ' loop ends without a lookup.
            If dK < 0 Or L < 0 Then
                PRFLMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)) - aida, ((i + 1) * Xdiff) - aida, (Pic2.Height * n) - aida, QBColor(15))
                PRLNMaker(GRP, (i * Xdiff), (Pic2.Height * (n - 1)) - aida, ((i + 1) * Xdiff) - aida, (Pic2.Height * n) - aida, QBColor(8), 2)
                Exit For
            End If

            ' The shared lesson fields are refilled below only when a lesson or elective is found,
            ' so this call comes before either lookup.
            Call siCRLTJSClear()

            iK = 0
            iKH = 0

            ' Teacher view: the slot's code comes from Teach(L).iOPT for this day and period, and
            ' the lesson details come from the InTeach and InTeach2 tables.
            If dK > 0 And (_Option1_1.Checked = True Or _Option1_2.Checked = True) Then

                DayK_Renamed = 定義.Teach(L).iOPT.iNM(dxGyo, dxRetu)

                ' For codes 1, 9 and 57, a positive intHOPT(1) in the slot's first entry replaces
                ' the code. That new code both chooses the lookup and decides the cell's fill
                ' below.
                Select Case DayK_Renamed
                    Case 1, 9, 57
                        If 定義.InTeach2(L).DDHH(dxGyo, dxRetu).intHOPT(1) > 0 Then

                            iKH = 定義.InTeach2(L).DDHH(dxGyo, dxRetu).intHOPT(1)

                            DayK_Renamed = 定義.InTeach2(L).DDHH(dxGyo, dxRetu).intHOPT(1)

                            jjj = 定義.InTeach(L).DDHH(dxGyo, dxRetu).intKnum(1)

                            ' Codes 10–13 and 20–23 are single lessons: iSJ = 1, and the class,
                            ' room, subject and teacher are read from JUGYO(iJJ).CRLT. Codes 30–33
                            ' and 40–43 are electives: iSJ = 2, and they are read from one CRLT
                            ' entry of Sentaku(iSS).
                            Select Case DayK_Renamed

                                Case 10, 11, 12, 13, 20, 21, 22, 23

                                    iSJ = 1
                                    iSS = 0
                                    iJJ = 定義.InTeach(L).DDHH(dxGyo, dxRetu).intNum(1) '授業数
                                    iK = iJJ
                                    iCC = 定義.JUGYO(iJJ).CRLT.intC
                                    iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                    iLL = 定義.JUGYO(iJJ).CRLT.intL
                                    iTT = 定義.JUGYO(iJJ).CRLT.intT

                                Case 30, 31, 32, 33, 40, 41, 42, 43

                                    iSJ = 2
                                    iJJ = 0
                                    iSS = 定義.InTeach(L).DDHH(dxGyo, dxRetu).intNum(1)
                                    iK = iSS
                                    ' This picks the first elective entry whose teacher is L and
                                    ' whose jFlg holds "○" at position intKnum(1). ii keeps that
                                    ' index, because the lesson name is later taken from
                                    ' JName(ii).
                                    For ii = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                        If L = 定義.Sentaku(iSS).CRLT(ii).intT And Mid(定義.Sentaku(iSS).CRLT(ii).jFlg, 定義.InTeach(L).DDHH(dxGyo, dxRetu).intKnum(1), 1) = "○" Then
                                            Exit For
                                        End If
                                    Next ii

                                    iCC = 定義.Sentaku(iSS).CRLT(ii).intC
                                    iRR_Renamed = 定義.Sentaku(iSS).CRLT(ii).intR
                                    iLL = 定義.Sentaku(iSS).CRLT(ii).intL
                                    iTT = 定義.Sentaku(iSS).CRLT(ii).intT

                            End Select
                        End If

                End Select

            ElseIf dK > 0 Then

                ' Class view: the same lookup as the teacher view, but using the class tables.
                DayK_Renamed = 定義.Class_Renamed(L).iOPT.iNM(dxGyo, dxRetu)

                Select Case DayK_Renamed
                    Case 1, 9, 57
                        If 定義.InClass2(L).DDHH(dxGyo, dxRetu).intHOPT(1) > 0 Then


                            iKH = 定義.InClass2(L).DDHH(dxGyo, dxRetu).intHOPT(1)

                            DayK_Renamed = 定義.InClass2(L).DDHH(dxGyo, dxRetu).intHOPT(1)

                            jjj = 定義.InClass(L).DDHH(dxGyo, dxRetu).intKnum(1)

                            Select Case DayK_Renamed

                                Case 10, 11, 12, 13, 20, 21, 22, 23

                                    iSJ = 1
                                    iSS = 0
                                    iJJ = 定義.InClass(L).DDHH(dxGyo, dxRetu).intNum(1) '授業数
                                    iK = iJJ
                                    iCC = 定義.JUGYO(iJJ).CRLT.intC
                                    iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                    iLL = 定義.JUGYO(iJJ).CRLT.intL
                                    iTT = 定義.JUGYO(iJJ).CRLT.intT

                                Case 30, 31, 32, 33, 40, 41, 42, 43

                                    iSJ = 2
                                    iJJ = 0
                                    iSS = 定義.InClass(L).DDHH(dxGyo, dxRetu).intNum(1)
                                    iK = iSS
                                    ' The elective entry is matched on its class (intC) rather
                                    ' than on its teacher.
                                    For ii = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                        If L = 定義.Sentaku(iSS).CRLT(ii).intC And Mid(定義.Sentaku(iSS).CRLT(ii).jFlg, 定義.InClass(L).DDHH(dxGyo, dxRetu).intKnum(1), 1) = "○" Then
                                            Exit For
                                        End If
                                    Next ii

                                    iCC = 定義.Sentaku(iSS).CRLT(ii).intC
                                    iRR_Renamed = 定義.Sentaku(iSS).CRLT(ii).intR
                                    iLL = 定義.Sentaku(iSS).CRLT(ii).intL
                                    iTT = 定義.Sentaku(iSS).CRLT(ii).intT

                            End Select
                        End If

                End Select
            End If

            ' Before the fill is chosen, the lesson and elective codes are mapped onto ClsO colour
            ' indexes. Codes 0–3, and any code not listed, are kept as they are.
            If dK > 0 And i > 0 And j > 0 Then
                ' For example, code 12 (a lesson) becomes 58, and code 40 (an elective) becomes 4.
                Select Case DayK_Renamed
                    Case 0, 1, 2, 3
                    Case 10
                        DayK_Renamed = 2
                    Case 11, 12, 13
                        DayK_Renamed = 58
                    Case 20
                        DayK_Renamed = 6
                    Case 21, 22, 23
                        DayK_Renamed = 62
                    Case 30
                        DayK_Renamed = 3
                    Case 31, 32, 33
                        DayK_Renamed = 59
                    Case 40
                        DayK_Renamed = 4
                    Case 41, 42, 43
                        DayK_Renamed = 60
                    Case 90, 91
                        DayK_Renamed = 41
                    Case 99
                        DayK_Renamed = 49
                End Select

                ' Period 1 of every day after the first gets a thick black line on its left edge
                ' to mark where a new day starts.
                If dxRetu = 1 And dxGyo > 1 Then
                    PRLNMaker(GRP, (i * Xdiff) - 2, (Pic2.Height * (n - 1)), (i * Xdiff) + 2, (Pic2.Height * n), RGB(0, 0, 0), 2)
                End If

                ' The fill is Xdiff + 0.85 * aida wide, so it runs slightly past the cell's right
                ' edge.
                PRcaMaker(定義.ClsO(DayK_Renamed), GRP, i * Xdiff, Pic2.Height * (n - 1), Xdiff + (aida * 0.85), Pic2.Height)
            End If

            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)

            ' Name column: the teacher's or class's name is drawn in its own colour when the
            ' matching colour flag is nonzero, and in black otherwise.
            If i = 0 Then
                If _Option1_1.Checked = True Or _Option1_2.Checked = True Then
                    If 定義.gintTColorFlg = 0 Then
                        Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    Else
                        Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(L).lngColor)
                    End If

                    ' The name is placed iLcnt - 1 font-size steps down from the top, plus aida.
                    PSTRMaker((i * Xdiff) + aida, ((Pic2.Font.SizeInPoints * (iLcnt - 1)) + aida) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Teach(L).strName))

                Else
                    If 定義.gintCColorFlg = 0 Then
                        Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    Else
                        Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(ss).lngColor)
                    End If

                    PSTRMaker((i * Xdiff) + (aida / 2), ((Pic2.Font.SizeInPoints * (iLcnt - 1)) + aida) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Class_Renamed(ss).strName))
                End If

            Else

                ' Lesson cells: each ticked check box adds one text line, and dx moves down by
                ' Pic2.Height / iLcnt after each line.
                dx = 0

                ' Teacher view order: class (Check1_0), subject or elective name (Check1_1), room
                ' (Check1_3), then lesson or elective entry name (Check1_2).
                If _Option1_1.Checked = True Or _Option1_2.Checked = True Then
                    If _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked Then
                        If 定義.gintCColorFlg = 0 Then
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Class_Renamed(iCC).lngColor)
                        End If

                        PSTRMaker((i * Xdiff) + (aida / 2), (aida / 2) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Class_Renamed(iCC).strName))

                        ' dx is an Integer, so each step is rounded. For example, Pic2.Height = 60
                        ' with iLcnt = 4 puts the lines at aida / 2 plus 0, 15, 30 and 45.
                        dx = Pic2.Height / iLcnt
                    End If
                    If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked Then
                        If iSJ = 2 Then
                            If 定義.gintSColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                            End If

                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Sentaku(iSS).strName))

                        Else
                            If 定義.gintLColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(iLL).lngColor)
                            End If

                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Lesson(iLL).strName))
                        End If

                        dx = dx + (Pic2.Height / iLcnt)
                    End If
                    If _Check1_3.CheckState = System.Windows.Forms.CheckState.Checked Then '教室
                        If 定義.gintRColorFlg = 0 Then
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Room(iRR_Renamed).lngColor)
                        End If

                        PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Room(iRR_Renamed).strName))

                        dx = dx + (Pic2.Height / iLcnt)
                    End If
                    If _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked Then

                        If iSJ = 2 Then
                            If 定義.gintSColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                            End If
                            ' ii is the elective entry found in the lookup above, so the name
                            ' shown belongs to the same entry that supplied the room and class.
                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Sentaku(iSS).JName(ii)))
                        Else
                            If 定義.gintJColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.JUGYO(iJJ).lngColor)
                            End If

                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.JUGYO(iJJ).strName))

                        End If

                        dx = dx + (Pic2.Height / iLcnt)
                    End If

                Else

                    ' Class view order: teacher (Check1_1), subject or elective name (Check1_0),
                    ' room (Check1_3), then lesson or elective entry name (Check1_2). In this view
                    ' Check1_0 and Check1_1 have swapped roles.
                    If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked Then '教師
                        If 定義.gintTColorFlg = 0 Then
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Teach(iTT).lngColor)
                        End If

                        PSTRMaker((i * Xdiff) + (aida / 2), (aida / 2) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Teach(iTT).strName))

                        dx = Pic2.Height / iLcnt
                    End If
                    If _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked Then
                        If iSJ = 2 Then
                            If 定義.gintSColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                            End If
                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Sentaku(iSS).strName))
                        Else
                            If 定義.gintLColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Lesson(iLL).lngColor)
                            End If

                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Lesson(iLL).strName))
                        End If

                        dx = dx + (Pic2.Height / iLcnt)
                    End If
                    If _Check1_3.CheckState = System.Windows.Forms.CheckState.Checked Then '教室
                        If 定義.gintRColorFlg = 0 Then
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                        Else
                            Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Room(iRR_Renamed).lngColor)
                        End If

                        PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Room(iRR_Renamed).strName))

                        dx = dx + (Pic2.Height / iLcnt)
                    End If
                    If _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked Then '授業・集団
                        If iSJ = 2 Then
                            If 定義.gintSColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                            End If
                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.Sentaku(iSS).JName(ii)))

                        Else
                            If 定義.gintJColorFlg = 0 Then
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                            Else
                                Pic2.ForeColor = System.Drawing.ColorTranslator.FromOle(定義.JUGYO(iJJ).lngColor)
                            End If

                            PSTRMaker((i * Xdiff) + (aida / 2), ((aida / 2) + dx) + (Pic2.Height * (n - 1)), Pic2.Font, Pic2.ForeColor, GRP, VB.Trim(定義.JUGYO(iJJ).strName))
                        End If

                        dx = dx + (Pic2.Height / iLcnt)
                    End If
                End If
            End If

        Next n
    End Sub


    ''' <summary>
    ''' On a double-click, opens or focuses the window for the number in TeachNO after
    ''' subSDisp(TeachNO). In the Option1_1 view that number is a teacher, and in any other view it
    ''' is a class.
    ''' </summary>
    Private Sub Pic2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Pic2.DoubleClick

        ' RunFlg persists between calls and is set while the handler runs, so a second
        ' double-click during the work is ignored. Pic2 is also disabled until the end.
        Static RunFlg As Boolean

        Dim fm As Object
        Dim fmClass As frmClassS
        Dim fmTeach As frmTeachS

        Dim ClassNO As Integer
        Dim TeachNO As Integer
        Dim dn As Integer

        Dim ClassFLG As Integer
        Dim ClassFLG2 As Integer


        ' Any runtime error jumps to Err_Renamed, which either retries the failing statement or
        ' skips it.
        On Error GoTo Err_Renamed


        If RunFlg = True Then Exit Sub

        RunFlg = True

        Err.Clear()

        Pic2.Enabled = False

        ' TeachNO starts at 0, and the value it holds after this call is the only number used
        ' below.
        Call subSDisp(TeachNO)

        ' ClassNO takes the same value, so one number serves as the class in the Option1_0 view
        ' and as the teacher in the Option1_1 view.
        ClassNO = TeachNO
        ClassFLG = 0
        dn = 0
        ClassFLG2 = 0


        ' fm is declared As Object, so Name, lblClass and LblTeach are resolved at run time.
        For Each fm In mdi2010.MdiChildren
            If fm.Name = "frmClassS" Then
                If _Option1_0.Checked = True Then 'クラス
                    If ClassNO > 0 Then

                        If ClassFLG = 0 Then

                            ' The first open class window is reused: it is shown, restored to the
                            ' normal window state, given the class number, locked with iLock = 11
                            ' and repainted. ClassFLG then records that a window was reused.
                            fm.Show()

                            定義.Class_Renamed(ClassNO).iLock = 11

                            fm.WindowState = 0
                            ' Str puts a leading space before a positive number, and Val reads it
                            ' back, so the label round-trips the number.
                            fm.lblClass.Text = Str(ClassNO)
                            frmClassS.frmClassS_Paint(fm)

                            ClassFLG = 1

                        Else
                            ' Any later class window already showing the same class is closed, so
                            ' only the reused window shows that class.
                            If Val(fm.lblClass.Text) = ClassNO Then
                                fm.Close()
                            End If
                        End If
                    End If
                End If

            ElseIf fm.Name = "frmTeachS" Then
                ' Teacher windows follow the same pattern, with iLock = 1 and LblTeach as the
                ' label.
                If _Option1_1.Checked = True Then '先生
                    If TeachNO > 0 Then
                        If ClassFLG2 = 0 Then

                            fm.Show()

                            定義.Teach(TeachNO).iLock = 1

                            fm.WindowState = 0
                            fm.LblTeach.Text = Str(TeachNO)
                            frmTeachS.frmTeachS_Paint(fm)

                            ClassFLG2 = 1

                        Else
                            If Val(fm.LblTeach.Text) = TeachNO Then
                                fm.Close()
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Both forms are always constructed, but at most one of them is shown below.
        fmClass = New frmClassS()
        fmTeach = New frmTeachS()


        ' A new teacher window opens only when no existing one was reused. gintTNO and the lock
        ' are set before Show.
        If _Option1_1.Checked = True Then

            If ClassFLG2 = 0 AndAlso TeachNO > 0 Then
                定義.gintTNO = TeachNO
                定義.Teach(定義.gintTNO).iLock = 1
                fmTeach.Show()

            End If

            ' Whichever window shows the teacher, reused or new, is brought to the front.
            For Each fm In mdi2010.MdiChildren

                If fm.Name = "frmTeachS" Then
                    If Val(fm.LblTeach.Text) = TeachNO Then
                        fm.BringToFront()
                    End If
                End If
            Next


        Else

            ' Every view other than Option1_1 lands here, including Option1_2. In Option1_2 the
            ' loop above never reuses a class window, so a new one opens whenever ClassNO > 0.
            If ClassFLG = 0 AndAlso ClassNO > 0 Then
                定義.gintCNO = ClassNO
                定義.Class_Renamed(定義.gintCNO).iLock = 11
                fmClass.Show()
            End If

            For Each fm In mdi2010.MdiChildren

                If fm.Name = "frmClassS" Then
                    If Val(fm.lblClass.Text) = ClassNO Then
                        fm.BringToFront()
                    End If
                End If
            Next
        End If

        ' Because every error resumes inside the body, these lines are still reached. They clear
        ' the guard and re-enable Pic2.
        RunFlg = False

        Pic2.Enabled = True


        Exit Sub
Err_Renamed:

        ' Error 7 (out of memory) shows a message and then Resume retries the same statement.
        If Err.Number = 7 Then
            MsgBox("メモリが不足しています", MsgBoxStyle.OkOnly, "システムリソース不足")
            Err.Clear()
            Resume
        End If

        ' Every other error is cleared and the failing statement is skipped.
        Err.Clear()
        Resume Next

    End Sub

    ''' <summary>
    ''' Draws cell i, j of Pic1. Row 0 holds each column's day and period, column 0 the name of
    ''' each row's teacher (Option1_0), class (Option1_1) or room entry (Option1_2); the other
    ''' cells hold that row's lesson in the column's slot, with the lines ticked in Check1.
    ''' </summary>
    Sub Disp1(ByVal i As Short, ByVal j As Short, ByVal GRP As Graphics)
        Dim dK, dxGyo, dxRetu, L, ip, nMax, DayK_Renamed, ii As Integer
        Dim inI As 定義.tblINDH
        Dim in2 As 定義.tblINDH2
        Dim x As Single = i * Xdiff
        Dim y As Single = j * Ydiff
        Dim dx As Single

        ' Column i shows slot i + Xstart - 1 and row j item j + Ystart - 1, as Pic1_MouseMove reads them.
        dK = (1 - i - Xstart) * (i <> 0)
        L = (1 - j - Ystart) * (j <> 0)
        ip = 1
        ' The row limit depends on the view: the number of teachers, the number of classes, or
        ' vRoomNo(0, 0) row entries in the room view.
        If _Option1_0.Checked = True Then
            nMax = 定義.gintTeach
        ElseIf _Option1_1.Checked = True Then
            nMax = 定義.gintClass
        Else
            nMax = vRoomNo(0, 0)
        End If
        ' Cells beyond the last slot (Narabi) or the last row are filled white and get no frame or
        ' text.
        If dK > Narabi Or L > nMax Then
            PRFLMaker(GRP, x, y, x + Xdiff, y + Ydiff, QBColor(15))
            Exit Sub
        End If
        ' In the room view a row is mapped to a room and an entry index. ip must be read before L
        ' is overwritten, because both lookups use the row number. One room can therefore fill
        ' several rows, each showing a different entry ip of its slots.
        If _Option1_2.Checked = True And L > 0 Then ip = vRoomNo(2, L) : L = vRoomNo(1, L)
        dxGyo = intNarabiD(dK)
        dxRetu = intNarabiH(dK)

        ' Header cells get a light grey fill and frame. The corner cell (i = 0, j = 0) gets no
        ' text.
        If i = 0 Or j = 0 Then
            PRFLMaker(GRP, x, y, x + Xdiff - aida, y + Ydiff - aida, RGB(240, 240, 240))
            PRLNMaker(GRP, x, y, x + Xdiff - aida, y + Ydiff - aida, QBColor(8), 2)
            If j = 0 And i > 0 Then
                PSTRMaker(x + aida, y + aida, Pic1.Font, Color.Black, GRP, VB.Trim(定義.gstrDay(dxGyo)))
                PSTRMaker(x + aida, y + Ydiff / 2, Pic1.Font, Color.Black, GRP, VB.Trim(定義.gstrHour(dxRetu)))
            ElseIf i = 0 And j > 0 Then
                If _Option1_0.Checked = True Then
                    PSTRMaker(x + aida, y + aida, Pic1.Font, Color.Black, GRP, VB.Trim(定義.Teach(L).strName))
                ElseIf _Option1_1.Checked = True Then
                    PSTRMaker(x + aida, y + aida, Pic1.Font, Color.Black, GRP, VB.Trim(定義.Class_Renamed(L).strName))
                Else
                    PSTRMaker(x + aida, y + aida, Pic1.Font, Color.Black, GRP, VB.Trim(定義.Room(L).strName))
                End If
            End If
            Exit Sub
        End If

        ' The view decides which tables supply the slot code and entry data. Disp2 only ever uses
        ' the teacher and class tables.
        If _Option1_0.Checked = True Then
            DayK_Renamed = 定義.Teach(L).iOPT.iNM(dxGyo, dxRetu)
            inI = 定義.InTeach(L).DDHH(dxGyo, dxRetu) : in2 = 定義.InTeach2(L).DDHH(dxGyo, dxRetu)
        ElseIf _Option1_1.Checked = True Then
            DayK_Renamed = 定義.Class_Renamed(L).iOPT.iNM(dxGyo, dxRetu)
            inI = 定義.InClass(L).DDHH(dxGyo, dxRetu) : in2 = 定義.InClass2(L).DDHH(dxGyo, dxRetu)
        Else
            DayK_Renamed = 定義.Room(L).iOPT.iNM(dxGyo, dxRetu)
            inI = 定義.InRoom(L).DDHH(dxGyo, dxRetu) : in2 = 定義.InRoom2(L).DDHH(dxGyo, dxRetu)
        End If

        ' The lesson fields are cleared first, because they are set below only for lesson and
        ' elective codes.
        Call siCRLTJSClear()
        ' As in Disp2, codes 1, 9 and 57 take the lesson code of the slot's entry ip when it holds one.
        Select Case DayK_Renamed
            Case 1, 9, 57
                If in2.intHOPT(ip) > 0 Then
                    DayK_Renamed = in2.intHOPT(ip)
                    Select Case DayK_Renamed
                        Case 10, 11, 12, 13, 20, 21, 22, 23
                            iSJ = 1
                            iJJ = inI.intNum(ip)
                            iCC = 定義.JUGYO(iJJ).CRLT.intC
                            iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                            iLL = 定義.JUGYO(iJJ).CRLT.intL
                            iTT = 定義.JUGYO(iJJ).CRLT.intT
                        Case 30, 31, 32, 33, 40, 41, 42, 43
                            iSJ = 2
                            iSS = inI.intNum(ip)
                            ' The elective's entry for this row: its teacher, class or room, marked "○"
                            ' at the lesson's position; with none, the first entry.
                            For ii = 定義.Sentaku(iSS).intCRLTMAX To 1 Step -1
                                ' The search runs downward, so when several entries match, the
                                ' highest-numbered one is used.
                                If Mid(定義.Sentaku(iSS).CRLT(ii).jFlg, inI.intKnum(ip), 1) = "○" Then
                                    If (_Option1_0.Checked And 定義.Sentaku(iSS).CRLT(ii).intT = L) Or (_Option1_1.Checked And 定義.Sentaku(iSS).CRLT(ii).intC = L) Or (_Option1_2.Checked And 定義.Sentaku(iSS).CRLT(ii).intR = L) Then Exit For
                                End If
                            Next ii
                            If ii < 1 Then ii = 1
                            iCC = 定義.Sentaku(iSS).CRLT(ii).intC
                            iRR_Renamed = 定義.Sentaku(iSS).CRLT(ii).intR
                            iLL = 定義.Sentaku(iSS).CRLT(ii).intL
                            iTT = 定義.Sentaku(iSS).CRLT(ii).intT
                    End Select
                End If
        End Select
        ' Codes from 10 up pass through GnumSort before ClsO chooses the fill. Disp2 uses a fixed
        ' code-to-colour table here instead.
        If DayK_Renamed >= 10 Then Call GnumSort(DayK_Renamed)

        PRcaMaker(定義.ClsO(DayK_Renamed), GRP, x, y, Xdiff + (aida * 0.85), Ydiff)
        ' This is the same day separator as in Disp2: a thick line before period 1 of every day
        ' after the first.
        If dxRetu = 1 And dxGyo > 1 Then
            PRLNMaker(GRP, x - 2, y, x + 2, y + Ydiff, RGB(0, 0, 0), 2)
        End If
        PRLNMaker(GRP, x, y, x + Xdiff, y + Ydiff, RGB(240, 240, 240), 2)
        ' A cell whose iSJ is still 0 after the lookup has no lesson to name, so only its fill and
        ' frame are drawn.
        If iSJ = 0 Then Exit Sub

        ' One text line per ticked box, teacher, subject (or elective), lesson ID and room, each
        ' Ydiff / iLcnt below the last.
        dx = aida / 2
        If _Check1_0.CheckState = System.Windows.Forms.CheckState.Checked Then
            PSTRMaker(x + (aida / 2), y + dx, Pic1.Font, Color.Black, GRP, VB.Trim(定義.Teach(iTT).strName))
            dx = dx + (Ydiff / iLcnt)
        End If
        If _Check1_1.CheckState = System.Windows.Forms.CheckState.Checked Then
            PSTRMaker(x + (aida / 2), y + dx, Pic1.Font, Color.Black, GRP, VB.Trim(If(iSJ = 2, 定義.Sentaku(iSS).strName, 定義.Lesson(iLL).strName)))
            dx = dx + (Ydiff / iLcnt)
        End If
        If _Check1_2.CheckState = System.Windows.Forms.CheckState.Checked Then
            PSTRMaker(x + (aida / 2), y + dx, Pic1.Font, Color.Black, GRP, VB.Trim(If(iSJ = 2, 定義.Sentaku(iSS).JName(ii), 定義.JUGYO(iJJ).strName)))
            dx = dx + (Ydiff / iLcnt)
        End If
        If _Check1_3.CheckState = System.Windows.Forms.CheckState.Checked Then
            PSTRMaker(x + (aida / 2), y + dx, Pic1.Font, Color.Black, GRP, VB.Trim(定義.Room(iRR_Renamed).strName))
        End If
    End Sub

    ''' <summary>
    ''' Draws the remaining lessons (NOKORI) in Pic3, iNokoriDisp to a strip from entry Nstart,
    ''' as Pic3_MouseDown reads them: n above 0 moves the strip to entry n, 0 redraws it in place.
    ''' </summary>
    Sub Disp0(ByVal n As Integer)
        Dim k, s, code As Integer
        Dim w As Single
        Dim GRP As Graphics

        ' A positive n moves the strip so that it starts at entry n. With n = 0, Nstart is kept
        ' and the same entries are redrawn.
        If n > 0 Then Nstart = n
        ' If ClsP(Pic3) returns False, nothing is drawn. Otherwise the drawing goes onto
        ' Pic3.Image through its own Graphics.
        If Not ClsP(Pic3) Then Exit Sub
        GRP = Graphics.FromImage(Pic3.Image)
        ' Every entry gets an equal width. For example, a 600-pixel-wide Pic3 with iNokoriDisp = 6
        ' gives boxes 100 pixels wide.
        w = Pic3.Width / iNokoriDisp
        For k = 0 To iNokoriDisp - 1
            s = Nstart + k
            ' NOKORI(0).intNum holds the number of entries, so the strip stops early when fewer
            ' than iNokoriDisp entries remain.
            If s > NOKORI(0).intNum Then Exit For
            ' Ktype 0 picks base code 10 and any other Ktype picks 30, and an intLEN above 1 adds
            ' 2. For example, Ktype 1 with intLEN 2 gives code 32.
            code = If(NOKORI(s).Ktype = 0, 10, 30) + If(NOKORI(s).intLEN > 1, 2, 0)
            Call GnumSort(code)
            PRcaMaker(定義.ClsO(code), GRP, k * w, 0, w, Pic3.Height)
            PRLNMaker(GRP, k * w, 0, (k + 1) * w, Pic3.Height, QBColor(8), 2)
            PSTRMaker(k * w + aida, aida, Pic3.Font, Color.Black, GRP, VB.Trim(定義.Class_Renamed(NOKORI(s).intC).strName))
            PSTRMaker(k * w + aida, Pic3.Height / 3, Pic3.Font, Color.Black, GRP, VB.Trim(If(NOKORI(s).Ktype = 0, 定義.Lesson(NOKORI(s).intL).strName, 定義.Sentaku(NOKORI(s).intNum).strName)))
            PSTRMaker(k * w + aida, Pic3.Height * 2 / 3, Pic3.Font, Color.Black, GRP, VB.Trim(定義.Teach(NOKORI(s).intT).strName))
        Next
        ' The Graphics is released, and Refresh makes Pic3 show the redrawn image.
        GRP.Dispose()
        Pic3.Refresh()
    End Sub

End Class
