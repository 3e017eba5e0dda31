' Lets the user rearrange a day-by-hour grid of band (帯) cells and then applies that slide to the
' whole timetable. The working grid pintKihon stores, for each new cell, a kind and the origin
' cell of the current timetable whose contents move there. Load fills it from gintKihon, the
' fixed-cell settings and a running band number. The three pictures let the user drag a cell, an
' hour row or a day column onto another to swap them, or double-click a cell to pick its band.
' Drags share the Catch, Release and Source fields: MouseDown records the grab, MouseUp the drop,
' and subSwapKihon swaps them. On applying at close, subSwapALL rebuilds lessons, electives and
' resource grids from the origin map, then subSetKotei turns fixed cells into new entities and
' lessons, and the result is saved under a new file name.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmsasikae
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' As the code uses it, 2 means close without applying (set on load and by the cancel button),
    ''' 0 means apply (run button), and 1 means a drag swap was made so closing must ask. After the
    ''' prompt it holds the MsgBox result: 6 Yes, 7 No; Cancel sets it back to 1.
    ''' </summary>
    Private modeFLG As Short 'modeFLG=0 実行ボタン
    '                        modeFLG=1 取消ボタン(1->プロジェクト呼び出し２：そのまま終了)
    '                        modeFLG=2 イベントプロージャーで設定(INITIALIZE処理)
    Private updateFLG As Short 'イベント発生があるか
    Private ActivRow, itteBAK As Short
    ''' <summary>
    ''' Working grid indexed (day, hour) over the slid layout. iNM holds the cell kind: 101 for a
    ''' single fixed cell, 111 for a cell of a fixed day, otherwise the kind taken from gintKihon.
    ''' orgnDH holds the source cell whose contents move there, except that 101 and 111 cells store
    ''' their fixed-entry index in both oDD and oHH.
    ''' </summary>
    Private pintKihon As tbl1416C
    ''' <summary>
    ''' Counts of classes, rooms, lessons and teachers are captured by subSetKotei before it appends
    ''' entities. ObiNum is the next band number handed out by numbering, wrapping to 1 after
    ''' gintObiMax, and it is saved as the next start when the slide is applied.
    ''' </summary>
    Private LLMax, CCMax, RRMax, TTMax, ObiNum As Short

    Dim HelpContextID As String = ""

    ''' <summary>
    ''' Catch holds the grabbed day and hour, with 0 on the side a header grab leaves open. Click
    ''' holds the last cell pressed in Picture1, for double-click. Release holds the drop target.
    ''' CatchFLG is -1 after a press, 1 once a drag has moved, and 0 when idle.
    ''' </summary>
    Dim CatchDD, CatchHH, CatchFLG As Short
    Dim ClickDD, ClickHH As Short
    Dim ReleaseDD, ReleaseHH, ReleaseFLG As Short
    ''' <summary>
    ''' Xsize and Ysize are the drawn cell box (client size over count plus one). XOsize and YOsize
    ''' are the cell pitch (client size over count), used for drawing and hit testing. XGsize and
    ''' YGsize are the half gap that centres each box in its pitch.
    ''' </summary>
    Private Xsize, Ysize As Single
    Private XOsize, YOsize As Single
    Private XGsize, YGsize As Single
    ''' <summary>
    ''' Control where the current drag started. A MouseUp swaps only when this matches the control
    ''' released on, and every MouseLeave clears it.
    ''' </summary>
    Dim Source As Control

    ''' <summary>
    ''' Places lesson and elective slots on the new grid. Every placed slot is dropped, then
    ''' re-created at each new cell from the slot that sat at that cell's origin, its run markers
    ''' are rebuilt, and every class, room, lesson and teacher grid is remapped the same way. A
    ''' placed slot whose cell is the origin of no new cell is not re-created; one whose cell is the
    ''' origin of two new cells is created twice.
    ''' </summary>
    Private Sub subSwapALL()
        Dim i, ii, jj, kk, cc, rr, ll, tt, ss, LL2, num As Short
        ' Work arrays get the same spare entry past the count that the global arrays keep.
        ReDim MClass(gintClass + 1)
        ReDim MRoom(gintRoom + 1)
        ReDim MLesson(gintLesson + 1)
        ReDim MTeach(gintTeach + 1)
        ReDim MJUGYO(gintJyugyo + 1)
        ReDim MSentaku(gintSJyugyo + 1)

        For cc = 0 To gintClass + 1
            MClass(cc).Initialize()
        Next
        For rr = 0 To gintRoom + 1
            MRoom(rr).Initialize()
        Next
        For ll = 0 To gintLesson + 1
            MLesson(ll).Initialize()
        Next
        For tt = 0 To gintTeach + 1
            MTeach(tt).Initialize()
        Next
        For jj = 0 To gintJyugyo + 1
            MJUGYO(jj).Initialize()
        Next
        For ss = 0 To gintSJyugyo + 1
            MSentaku(ss).Initialize()
        Next

        ' The append pass below reads the pre-slide slots and flags from JUGYO(cc), which is
        ' replaced only after the run markers are rebuilt.
        For cc = 1 To gintJyugyo
            MJUGYO(cc) = JUGYO(cc).Clones

            ' Every placed slot is cleared. Unplaced ones stay: they move down to 1..LL2, their
            ' group and slot numbers with them, and the appends below start after them.
            LL2 = 0
            For ii = 1 To MJUGYO(cc).JYU.numMAX
                If MJUGYO(cc).JYU.intDnum(ii) = 0 And MJUGYO(cc).JYU.intHnum(ii) = 0 Then
                    LL2 = LL2 + 1
                    ' Subtracting ii and adding LL2 keeps intJnum and intKnum at the same distance
                    ' from the slot's index; slot 4 with intJnum 3 moving to position 2 gets
                    ' intJnum 1.
                    MJUGYO(cc).JYU.intHOPT(LL2) = MJUGYO(cc).JYU.intHOPT(ii) : MJUGYO(cc).JYU.intJnum(LL2) = MJUGYO(cc).JYU.intJnum(ii) - ii + LL2 : MJUGYO(cc).JYU.intKnum(LL2) = MJUGYO(cc).JYU.intKnum(ii) - ii + LL2
                    Mid(MJUGYO(cc).CRLT.jFlg, LL2, 1) = Mid(JUGYO(cc).CRLT.jFlg, ii, 1)
                End If
                ' Positions 1..LL2 only receive unplaced slots or slots already cleared, so their
                ' day and hour stay 0. This test lets unplaced slots skip the clearing below.
                If MJUGYO(cc).JYU.intDnum(ii) = 0 And MJUGYO(cc).JYU.intHnum(ii) = 0 Then Continue For
                MJUGYO(cc).JYU.intDnum(ii) = 0
                MJUGYO(cc).JYU.intHnum(ii) = 0
                MJUGYO(cc).JYU.intHOPT(ii) = 0
                MJUGYO(cc).JYU.intJnum(ii) = 0
                MJUGYO(cc).JYU.intKnum(ii) = 0
            Next
            ' numMAX now counts only the kept unplaced slots; placed slots are appended after it.
            MJUGYO(cc).JYU.numMAX = LL2
        Next
        ' Electives are compacted the same way, except that the flag character is moved in each of
        ' the intCRLTMAX+1 CRLT entries.
        For cc = 1 To gintSJyugyo
            MSentaku(cc) = Sentaku(cc).Clones

            LL2 = 0
            For ii = 1 To MSentaku(cc).JYU.numMAX
                If MSentaku(cc).JYU.intDnum(ii) = 0 And MSentaku(cc).JYU.intHnum(ii) = 0 Then
                    LL2 = LL2 + 1
                    MSentaku(cc).JYU.intHOPT(LL2) = MSentaku(cc).JYU.intHOPT(ii) : MSentaku(cc).JYU.intJnum(LL2) = MSentaku(cc).JYU.intJnum(ii) - ii + LL2 : MSentaku(cc).JYU.intKnum(LL2) = MSentaku(cc).JYU.intKnum(ii) - ii + LL2
                    For kk = 0 To MSentaku(cc).intCRLTMAX
                        Mid(MSentaku(cc).CRLT(kk).jFlg, LL2, 1) = Mid(Sentaku(cc).CRLT(kk).jFlg, ii, 1)
                    Next
                End If
                If MSentaku(cc).JYU.intDnum(ii) = 0 And MSentaku(cc).JYU.intHnum(ii) = 0 Then Continue For
                MSentaku(cc).JYU.intDnum(ii) = 0
                MSentaku(cc).JYU.intHnum(ii) = 0
                MSentaku(cc).JYU.intHOPT(ii) = 0
                MSentaku(cc).JYU.intJnum(ii) = 0
                MSentaku(cc).JYU.intKnum(ii) = 0
            Next
            MSentaku(cc).JYU.numMAX = LL2
        Next

        ' Walks the new grid: each cell takes its kind from pintKihon and looks up its origin (kk,
        ' ll) in the pre-slide data.
        For ii = 1 To gintObiDay
            For jj = 1 To gintObiHour
                ' The kind is copied before the fixed-cell skip so that subSetKotei can find kinds
                ' 101 and 111 in gintKihon.
                gintKihon.iNM(ii, jj) = pintKihon.iNM(ii, jj)
                kk = pintKihon.orgnDH(ii, jj).oDD
                ll = pintKihon.orgnDH(ii, jj).oHH
                ' Fixed cells get no copied slots; subSetKotei creates their own lessons.
                If gintKihon.iNM(ii, jj) = 101 Or gintKihon.iNM(ii, jj) = 111 Then Continue For
                ' Every lesson slot that sat at the origin is appended at the new cell. It keeps
                ' its original HOPT and flag, and intJnum and intKnum are set to its new index;
                ' the pass below rewrites the run markers.
                For cc = 1 To gintJyugyo
                    If cc = 1 Then cc = 1
                    For rr = 1 To JUGYO(cc).JYU.numMAX
                        If JUGYO(cc).JYU.intDnum(rr) = kk And JUGYO(cc).JYU.intHnum(rr) = ll Then
                            MJUGYO(cc).JYU.numMAX = MJUGYO(cc).JYU.numMAX + 1
                            MJUGYO(cc).JYU.intDnum(MJUGYO(cc).JYU.numMAX) = ii
                            MJUGYO(cc).JYU.intHnum(MJUGYO(cc).JYU.numMAX) = jj
                            MJUGYO(cc).JYU.intHOPT(MJUGYO(cc).JYU.numMAX) = JUGYO(cc).JYU.intHOPT(rr)
                            MJUGYO(cc).JYU.intJnum(MJUGYO(cc).JYU.numMAX) = MJUGYO(cc).JYU.numMAX
                            MJUGYO(cc).JYU.intKnum(MJUGYO(cc).JYU.numMAX) = MJUGYO(cc).JYU.numMAX
                            Mid(MJUGYO(cc).CRLT.jFlg, MJUGYO(cc).JYU.numMAX, 1) = Mid(JUGYO(cc).CRLT.jFlg, rr, 1)
                        End If
                    Next
                Next
                ' Elective slots at the origin are appended the same way, with the flag copied
                ' into every CRLT entry.
                For cc = 1 To gintSJyugyo
                    For rr = 1 To Sentaku(cc).JYU.numMAX
                        If Sentaku(cc).JYU.intDnum(rr) = kk And Sentaku(cc).JYU.intHnum(rr) = ll Then
                            MSentaku(cc).JYU.numMAX = MSentaku(cc).JYU.numMAX + 1
                            MSentaku(cc).JYU.intDnum(MSentaku(cc).JYU.numMAX) = ii
                            MSentaku(cc).JYU.intHnum(MSentaku(cc).JYU.numMAX) = jj
                            MSentaku(cc).JYU.intHOPT(MSentaku(cc).JYU.numMAX) = Sentaku(cc).JYU.intHOPT(rr)
                            MSentaku(cc).JYU.intJnum(MSentaku(cc).JYU.numMAX) = MSentaku(cc).JYU.numMAX
                            MSentaku(cc).JYU.intKnum(MSentaku(cc).JYU.numMAX) = MSentaku(cc).JYU.numMAX
                            For LL2 = 0 To MSentaku(cc).intCRLTMAX
                                Mid(MSentaku(cc).CRLT(LL2).jFlg, MSentaku(cc).JYU.numMAX, 1) = Mid(Sentaku(cc).CRLT(LL2).jFlg, rr, 1)
                            Next
                        End If
                    Next
                Next
            Next
        Next

        ' Rebuilds HOPT from slot order. Values below 19 fall into the 10 family and the rest into
        ' 20. The units digit is 0 for a lone slot, 1 for the first of a run, 2 for a middle and 3
        ' for the last. A run is array-adjacent slots on the same day in consecutive hours.
        For cc = 1 To gintJyugyo
            For ii = 1 To MJUGYO(cc).JYU.numMAX
                ' Normalising first means the later tests against 19 only ever see 10 or 20.
                If MJUGYO(cc).JYU.intHOPT(ii) < 19 Then
                    MJUGYO(cc).JYU.intHOPT(ii) = 10
                Else
                    MJUGYO(cc).JYU.intHOPT(ii) = 20
                End If
                ' Example: slots at day 2, hours 3, 4, 5, in that order, become 11, 12, 13. The
                ' second and third take the first slot's intJnum, because each copies its
                ' predecessor's already updated value. Unplaced slots have day and hour 0, so they
                ' never form a run.
                If ii < MJUGYO(cc).JYU.numMAX Then
                    If MJUGYO(cc).JYU.intDnum(ii) = MJUGYO(cc).JYU.intDnum(ii + 1) And MJUGYO(cc).JYU.intHnum(ii) = MJUGYO(cc).JYU.intHnum(ii + 1) - 1 Then
                        If ii > 1 And MJUGYO(cc).JYU.intDnum(ii) = MJUGYO(cc).JYU.intDnum(ii - 1) And MJUGYO(cc).JYU.intHnum(ii) = MJUGYO(cc).JYU.intHnum(ii - 1) + 1 Then
                            If MJUGYO(cc).JYU.intHOPT(ii) < 19 Then
                                MJUGYO(cc).JYU.intHOPT(ii) = 12
                                MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                            Else
                                MJUGYO(cc).JYU.intHOPT(ii) = 22
                                MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                            End If
                        Else
                            If MJUGYO(cc).JYU.intHOPT(ii) < 19 Then
                                MJUGYO(cc).JYU.intHOPT(ii) = 11
                            Else
                                MJUGYO(cc).JYU.intHOPT(ii) = 21
                            End If
                        End If
                    Else
                        ' Preceded by the previous hour but not followed: the end of a run.
                        If ii > 1 And MJUGYO(cc).JYU.intDnum(ii) = MJUGYO(cc).JYU.intDnum(ii - 1) And MJUGYO(cc).JYU.intHnum(ii) = MJUGYO(cc).JYU.intHnum(ii - 1) + 1 Then
                            If MJUGYO(cc).JYU.intHOPT(ii) < 19 Then
                                MJUGYO(cc).JYU.intHOPT(ii) = 13
                                MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                            Else
                                MJUGYO(cc).JYU.intHOPT(ii) = 23
                                MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                            End If
                        End If
                    End If
                Else
                    ' The last slot can only end a run or stay alone.
                    If ii > 1 And MJUGYO(cc).JYU.intDnum(ii) = MJUGYO(cc).JYU.intDnum(ii - 1) And MJUGYO(cc).JYU.intHnum(ii) = MJUGYO(cc).JYU.intHnum(ii - 1) + 1 Then
                        If MJUGYO(cc).JYU.intHOPT(ii) < 19 Then
                            MJUGYO(cc).JYU.intHOPT(ii) = 13
                            MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                        Else
                            MJUGYO(cc).JYU.intHOPT(ii) = 23
                            MJUGYO(cc).JYU.intJnum(ii) = MJUGYO(cc).JYU.intJnum(ii - 1)
                        End If
                    End If
                End If
            Next
            ' Only here does the rebuilt lesson replace the global one.
            JUGYO(cc) = MJUGYO(cc).Clones
        Next

        ' Electives get the same run markers, with threshold 39 and families 30 and 40.
        For cc = 1 To gintSJyugyo
            For ii = 1 To MSentaku(cc).JYU.numMAX
                If MSentaku(cc).JYU.intHOPT(ii) < 39 Then
                    MSentaku(cc).JYU.intHOPT(ii) = 30
                Else
                    MSentaku(cc).JYU.intHOPT(ii) = 40
                End If
                If ii < MSentaku(cc).JYU.numMAX Then
                    If MSentaku(cc).JYU.intDnum(ii) = MSentaku(cc).JYU.intDnum(ii + 1) And MSentaku(cc).JYU.intHnum(ii) = MSentaku(cc).JYU.intHnum(ii + 1) - 1 Then
                        If ii > 1 And MSentaku(cc).JYU.intDnum(ii) = MSentaku(cc).JYU.intDnum(ii - 1) And MSentaku(cc).JYU.intHnum(ii) = MSentaku(cc).JYU.intHnum(ii - 1) + 1 Then
                            If MSentaku(cc).JYU.intHOPT(ii) < 39 Then
                                MSentaku(cc).JYU.intHOPT(ii) = 32
                                MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                            Else
                                MSentaku(cc).JYU.intHOPT(ii) = 42
                                MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                            End If
                        Else
                            If MSentaku(cc).JYU.intHOPT(ii) < 39 Then
                                MSentaku(cc).JYU.intHOPT(ii) = 31
                            Else
                                MSentaku(cc).JYU.intHOPT(ii) = 41
                            End If
                        End If
                    Else
                        If ii > 1 And MSentaku(cc).JYU.intDnum(ii) = MSentaku(cc).JYU.intDnum(ii - 1) And MSentaku(cc).JYU.intHnum(ii) = MSentaku(cc).JYU.intHnum(ii - 1) + 1 Then
                            If MSentaku(cc).JYU.intHOPT(ii) < 39 Then
                                MSentaku(cc).JYU.intHOPT(ii) = 33
                                MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                            Else
                                MSentaku(cc).JYU.intHOPT(ii) = 43
                                MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                            End If
                        End If
                    End If
                Else
                    If ii > 1 And MSentaku(cc).JYU.intDnum(ii) = MSentaku(cc).JYU.intDnum(ii - 1) And MSentaku(cc).JYU.intHnum(ii) = MSentaku(cc).JYU.intHnum(ii - 1) + 1 Then
                        If MSentaku(cc).JYU.intHOPT(ii) < 39 Then
                            MSentaku(cc).JYU.intHOPT(ii) = 33
                            MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                        Else
                            MSentaku(cc).JYU.intHOPT(ii) = 43
                            MSentaku(cc).JYU.intJnum(ii) = MSentaku(cc).JYU.intJnum(ii - 1)
                        End If
                    End If
                End If
            Next
            Sentaku(cc) = MSentaku(cc).Clones
        Next

        ' Each resource's per-cell grid is remapped: new cell (ii, jj) takes the value the global
        ' entry held at its origin. Reads come from the global entry and writes go to the work
        ' entry, which is cloned back once the grid is done.
        For cc = 1 To gintClass
            MClass(cc) = Class_Renamed(cc).Clones
            For ii = 1 To gintObiDay
                For jj = 1 To gintObiHour
                    kk = pintKihon.orgnDH(ii, jj).oDD
                    ll = pintKihon.orgnDH(ii, jj).oHH
                    MClass(cc).iOPT.iNM(ii, jj) = Class_Renamed(cc).iOPT.iNM(kk, ll)
                Next
            Next
            Class_Renamed(cc) = MClass(cc).Clones
        Next
        For cc = 1 To gintRoom
            MRoom(cc) = Room(cc).Clones
            For ii = 1 To gintObiDay
                For jj = 1 To gintObiHour
                    kk = pintKihon.orgnDH(ii, jj).oDD
                    ll = pintKihon.orgnDH(ii, jj).oHH
                    MRoom(cc).iOPT.iNM(ii, jj) = Room(cc).iOPT.iNM(kk, ll)
                Next
            Next
            Room(cc) = MRoom(cc).Clones
        Next
        For i = 1 To gintLesson
            MLesson(i) = Lesson(i).Clones
            For ii = 1 To gintObiDay
                For jj = 1 To gintObiHour
                    kk = pintKihon.orgnDH(ii, jj).oDD
                    ll = pintKihon.orgnDH(ii, jj).oHH
                    MLesson(i).iOPT.iNM(ii, jj) = Lesson(i).iOPT.iNM(kk, ll)
                Next
            Next
            Lesson(i) = MLesson(i).Clones
        Next
        For tt = 1 To gintTeach
            MTeach(tt) = Teach(tt).Clones
            For ii = 1 To gintObiDay
                For jj = 1 To gintObiHour
                    kk = pintKihon.orgnDH(ii, jj).oDD
                    ll = pintKihon.orgnDH(ii, jj).oHH
                    MTeach(tt).iOPT.iNM(ii, jj) = Teach(tt).iOPT.iNM(kk, ll)
                Next
            Next
            Teach(tt) = MTeach(tt).Clones
        Next

        ' Must come after the remap, because it reads the kinds just copied into gintKihon and
        ' appends entities after the current counts.
        Call subSetKotei()

    End Sub

    ''' <summary>
    ''' Appends one class, room, lesson and teacher, each cloned from entry 0 and given strName in
    ''' all three name fields and intLEN 1. Each array keeps an initialised spare entry past the new
    ''' count. Example: with 4 classes the array is resized to index 6, entry 6 is initialised, and
    ''' entry 5 becomes the new class.
    ''' </summary>
    Private Sub subAddLast(ByVal strName As String)


        gintClass = gintClass + 1
        ReDim Preserve Class_Renamed(gintClass + 1)
        Class_Renamed(gintClass + 1).Initialize()

        Class_Renamed(gintClass) = Class_Renamed(0).Clones
        Class_Renamed(gintClass).intNum = gintClass
        Class_Renamed(gintClass).intLEN = 1
        Class_Renamed(gintClass).strName = strName
        Class_Renamed(gintClass).strName1 = strName
        Class_Renamed(gintClass).strName2 = strName

        gintRoom = gintRoom + 1
        ReDim Preserve Room(gintRoom + 1)
        Room(gintRoom + 1).Initialize()

        Room(gintRoom) = Room(0).Clones
        Room(gintRoom).intNum = gintRoom
        Room(gintRoom).intLEN = 1
        Room(gintRoom).strName = strName
        Room(gintRoom).strName1 = strName
        Room(gintRoom).strName2 = strName

        gintLesson = gintLesson + 1
        ReDim Preserve Lesson(gintLesson + 1)
        Lesson(gintLesson + 1).Initialize()

        Lesson(gintLesson) = Lesson(0).Clones
        Lesson(gintLesson).intNum = gintLesson
        Lesson(gintLesson).intLEN = 1
        Lesson(gintLesson).strName = strName
        Lesson(gintLesson).strName1 = strName
        Lesson(gintLesson).strName2 = strName

        gintTeach = gintTeach + 1
        ReDim Preserve Teach(gintTeach + 1)
        Teach(gintTeach + 1).Initialize()

        Teach(gintTeach) = Teach(0).Clones
        Teach(gintTeach).intNum = gintTeach
        Teach(gintTeach).intLEN = 1
        Teach(gintTeach).strName = strName
        Teach(gintTeach).strName1 = strName
        Teach(gintTeach).strName2 = strName
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Turns each fixed cell of the new grid into ordinary data. The cells are marked kind 1, a
    ''' named class, room, lesson and teacher are added, and one placed lesson is appended for every
    ''' class and every teacher that existed before. A day whose hour-1 cell has kind 111 is handled
    ''' as a whole fixed day; on other days each kind-101 cell is handled alone.
    ''' </summary>
    Private Sub subSetKotei()
        Dim jj, cc, rr, iLlen, i, j, kk, ll As Short
        Dim JUGYOSET As tblJYUGYO
        JUGYOSET = New tblJYUGYO
        JUGYOSET.Initialize()
        ' Taken once, before any subAddLast call, so entities added here never receive copies for
        ' later fixed cells.
        CCMax = gintClass
        RRMax = gintRoom
        LLMax = gintLesson
        TTMax = gintTeach

        For cc = 1 To gintObiDay
            If gintKihon.iNM(cc, 1) = 111 Then
                subAddLast(Trim(gstrObiGL(pintKihon.orgnDH(cc, 1).oDD)))
                JUGYOSET = JUGYO(0).Clones
                JUGYOSET.strName = Trim(gstrObiGL(pintKihon.orgnDH(cc, 1).oDD))
                JUGYOSET.strName1 = Trim(gstrObiGL(pintKihon.orgnDH(cc, 1).oDD))
                JUGYOSET.strName2 = Trim(gstrObiGL(pintKihon.orgnDH(cc, 1).oDD))
                ' The template covers the whole day as one run. All slots share intJnum 1, intKnum
                ' runs 1..gintObiHour, HOPT is 21, then 22s, then 23 (or 20 for a one-hour day),
                ' and each flag is a white circle mark.
                JUGYOSET.JYU.numMAX = gintObiHour
                JUGYOSET.CRLT.intC = gintClass
                JUGYOSET.CRLT.intR = gintRoom
                JUGYOSET.CRLT.intL = gintLesson
                JUGYOSET.CRLT.intT = gintTeach
                For i = 1 To gintObiHour
                    gintKihon.iNM(cc, i) = 1

                    Mid(JUGYOSET.CRLT.jFlg, i, 1) = VB.ChrW(&H25CB)
                    JUGYOSET.JYU.intDnum(i) = cc
                    JUGYOSET.JYU.intHnum(i) = i
                    JUGYOSET.JYU.intJnum(i) = 1
                    JUGYOSET.JYU.intKnum(i) = i
                    If gintObiHour = 1 Then
                        JUGYOSET.JYU.intHOPT(i) = 20
                    Else
                        If i = 1 Then
                            JUGYOSET.JYU.intHOPT(i) = 21
                        ElseIf i = gintObiHour Then
                            JUGYOSET.JYU.intHOPT(i) = 23
                        Else
                            JUGYOSET.JYU.intHOPT(i) = 22
                        End If
                    End If
                Next
                ' Room for one lesson per original class and teacher, plus the spare entry.
                iLlen = CCMax + TTMax
                ReDim Preserve JUGYO(gintJyugyo + iLlen + 1)
                For j = 0 To gintJyugyo + iLlen + 1
                    JUGYO(j).Initialize()
                Next
                ' One copy per original class, using class j and room j in place of the new class
                ' and room. For example, 3 classes and 2 teachers add 5 lessons per fixed day.
                For j = 1 To CCMax
                    gintJyugyo = gintJyugyo + 1
                    JUGYO(gintJyugyo) = JUGYOSET.Clones
                    JUGYO(gintJyugyo).CRLT.intC = j
                    JUGYO(gintJyugyo).CRLT.intR = j
                Next
                ' One copy per original teacher, keeping the new class, room and lesson from the
                ' template.
                For j = 1 To TTMax
                    gintJyugyo = gintJyugyo + 1
                    JUGYO(gintJyugyo) = JUGYOSET.Clones
                    JUGYO(gintJyugyo).CRLT.intT = j
                Next
            Else
                ' On other days the kinds are copied hour by hour. Each 101 cell becomes a
                ' one-slot lesson with HOPT 20, built and multiplied as above.
                For i = 1 To gintObiHour
                    gintKihon.iNM(cc, i) = pintKihon.iNM(cc, i)
                    kk = pintKihon.orgnDH(cc, i).oDD
                    ll = pintKihon.orgnDH(cc, i).oHH

                    If gintKihon.iNM(cc, i) = 101 Then
                        gintKihon.iNM(cc, i) = 1
                        subAddLast(Trim(gstrObiFL(pintKihon.orgnDH(cc, i).oDD)))
                        JUGYOSET = JUGYO(0).Clones
                        JUGYOSET.strName = Trim(gstrObiFL(pintKihon.orgnDH(cc, i).oDD))
                        JUGYOSET.strName1 = Trim(gstrObiFL(pintKihon.orgnDH(cc, i).oDD))
                        JUGYOSET.strName2 = Trim(gstrObiFL(pintKihon.orgnDH(cc, i).oDD))
                        JUGYOSET.JYU.numMAX = 1
                        JUGYOSET.CRLT.intC = gintClass
                        JUGYOSET.CRLT.intR = gintRoom
                        JUGYOSET.CRLT.intL = gintLesson
                        JUGYOSET.CRLT.intT = gintTeach
                        Mid(JUGYOSET.CRLT.jFlg, 1, 1) = VB.ChrW(&H25CB)
                        JUGYOSET.JYU.intDnum(1) = cc
                        JUGYOSET.JYU.intHnum(1) = i
                        JUGYOSET.JYU.intJnum(1) = 1
                        JUGYOSET.JYU.intKnum(1) = 1
                        JUGYOSET.JYU.intHOPT(1) = 20
                        iLlen = CCMax + TTMax
                        ReDim Preserve JUGYO(gintJyugyo + iLlen + 1)
                        For j = 0 To gintJyugyo + iLlen + 1
                            JUGYO(j).Initialize()
                        Next
                        For j = 1 To CCMax
                            gintJyugyo = gintJyugyo + 1
                            JUGYO(gintJyugyo) = JUGYOSET.Clones
                            JUGYO(gintJyugyo).CRLT.intC = j
                            JUGYO(gintJyugyo).CRLT.intR = j
                        Next
                        For j = 1 To TTMax
                            gintJyugyo = gintJyugyo + 1
                            JUGYO(gintJyugyo) = JUGYOSET.Clones
                            JUGYO(gintJyugyo).CRLT.intT = j
                        Next
                    End If
                Next
            End If
        Next

        ' Called here and again by the close handler once subSwapALL returns.
        Call sJSSETALL()
    End Sub

    ''' <summary>
    ''' Swaps kind and origin between the grabbed and dropped positions of pintKihon. With no day on
    ''' either side it swaps whole hour rows, with no hour on either side whole day columns, and
    ''' otherwise single cells. modeFLG becomes 1 first, so closing asks even when the early exit is
    ''' taken. Example: dropping the hour-2 header on hour 5 swaps rows 2 and 5 in every day.
    ''' </summary>
    Private Sub subSwapKihon() '基本設定を変更する
        Dim DAYNum, HOURNum, Buf As Short

        modeFLG = 1
        If CatchDD = 0 And CatchHH = 0 Then Exit Sub
        If CatchDD = 0 And ReleaseDD = 0 Then
            'ReleaseDDは０の場合、時限点滅処理モード
            For DAYNum = 1 To gintObiDay
                Buf = pintKihon.iNM(DAYNum, ReleaseHH)
                pintKihon.iNM(DAYNum, ReleaseHH) = pintKihon.iNM(DAYNum, CatchHH)
                pintKihon.iNM(DAYNum, CatchHH) = Buf
                Buf = pintKihon.orgnDH(DAYNum, ReleaseHH).oDD
                pintKihon.orgnDH(DAYNum, ReleaseHH).oDD = pintKihon.orgnDH(DAYNum, CatchHH).oDD
                pintKihon.orgnDH(DAYNum, CatchHH).oDD = Buf
                Buf = pintKihon.orgnDH(DAYNum, ReleaseHH).oHH
                pintKihon.orgnDH(DAYNum, ReleaseHH).oHH = pintKihon.orgnDH(DAYNum, CatchHH).oHH
                pintKihon.orgnDH(DAYNum, CatchHH).oHH = Buf

            Next DAYNum
        ElseIf CatchHH = 0 And ReleaseHH = 0 Then
            'ReleaseHHは０の場合、曜日点滅処理モード
            For HOURNum = 1 To gintObiHour
                Buf = pintKihon.iNM(ReleaseDD, HOURNum)
                pintKihon.iNM(ReleaseDD, HOURNum) = pintKihon.iNM(CatchDD, HOURNum)
                pintKihon.iNM(CatchDD, HOURNum) = Buf
                Buf = pintKihon.orgnDH(ReleaseDD, HOURNum).oDD
                pintKihon.orgnDH(ReleaseDD, HOURNum).oDD = pintKihon.orgnDH(CatchDD, HOURNum).oDD
                pintKihon.orgnDH(CatchDD, HOURNum).oDD = Buf
                Buf = pintKihon.orgnDH(ReleaseDD, HOURNum).oHH
                pintKihon.orgnDH(ReleaseDD, HOURNum).oHH = pintKihon.orgnDH(CatchDD, HOURNum).oHH
                pintKihon.orgnDH(CatchDD, HOURNum).oHH = Buf
            Next HOURNum
        Else
            ' Only Picture1 drops reach this branch, since they always carry both a day and an
            ' hour.
            Buf = pintKihon.iNM(ReleaseDD, ReleaseHH)
            pintKihon.iNM(ReleaseDD, ReleaseHH) = pintKihon.iNM(CatchDD, CatchHH)
            pintKihon.iNM(CatchDD, CatchHH) = Buf
            Buf = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD
            pintKihon.orgnDH(ReleaseDD, ReleaseHH).oDD = pintKihon.orgnDH(CatchDD, CatchHH).oDD
            pintKihon.orgnDH(CatchDD, CatchHH).oDD = Buf
            Buf = pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH
            pintKihon.orgnDH(ReleaseDD, ReleaseHH).oHH = pintKihon.orgnDH(CatchDD, CatchHH).oHH
            pintKihon.orgnDH(CatchDD, CatchHH).oHH = Buf
        End If
    End Sub

    ''' <summary>
    ''' The button index comes from each button's Tag; the apply work itself runs in FormClosing.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click
        Dim Index As Short = CShort(eventSender.Tag)
        Select Case Index
            Case 0
                modeFLG = 0
                Me.Close()
            Case 1
                Call subHELPOpen(HelpContextID)
                Application.DoEvents()
            Case 2
                modeFLG = 2
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Clears the grab, so a later swap call returns at once.
    ''' </summary>
    Private Sub Form_DragDrop(ByRef Source As Control, ByRef X As Single, ByRef y As Single)
        CatchHH = 0
        CatchDD = 0
        CatchFLG = 0
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Runs on Shown. First it numbers the band cells of the current timetable. Then it builds
    ''' pintKihon: single fixed cells, then fixed days, then every remaining cell takes its kind
    ''' from gintKihon and, for band kinds, the origin of the next band number. Layout sizes are
    ''' computed before the first paint.
    ''' </summary>
    Private Sub frmsasikae_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        Dim Itte, Day, Hour, DD, HH As Short

        ' The constants are in twips at 15 per pixel, divided by the font ratio; at ratio 1, 6100
        ' / 15 is about 407 pixels.
        Me.Height = 6100 / 15 / GSngSysFntHRatio
        Me.Width = 7260 / 15 / GSngSysFntHRatio
        modeFLG = 2
        updateFLG = 0
        CatchFLG = 0
        ReleaseFLG = 0
        CatchHH = 0
        CatchDD = 0
        ReleaseHH = 0
        ReleaseDD = 0
        ' Band numbers go to cells of kind 1, 9, 17 or 57 in day-major order: two such cells on
        ' day 1 and one on day 2 are numbered 1, 2 and 3.
        gintObiMax = 0
        For DD = 1 To gintDay
            For HH = 1 To gintHour
                If gintKihon.iNM(DD, HH) = 1 Or gintKihon.iNM(DD, HH) = 9 Or gintKihon.iNM(DD, HH) = 17 Or gintKihon.iNM(DD, HH) = 57 Then
                    gintObiMax = gintObiMax + 1
                    gintobiNum(DD, HH) = gintObiMax
                End If
            Next HH
        Next DD
        pintKihon.Initialize()
        ' A saved start beyond the band count falls back to 1.
        If gintObiStart > gintObiMax Then gintObiStart = 1
        ObiNum = gintObiStart
        ' Up to six single fixed cells, skipped when out of range. Each stores its index in both
        ' origin fields so that paint can look up its name in gstrObiFL.
        For Itte = 1 To 6
            If gintObiFD(Itte) > 0 And gintObiFH(Itte) > 0 And gintObiFD(Itte) <= gintObiDay And gintObiFH(Itte) <= gintObiHour Then
                pintKihon.iNM(gintObiFD(Itte), gintObiFH(Itte)) = 101
                pintKihon.orgnDH(gintObiFD(Itte), gintObiFH(Itte)).oDD = Itte
                pintKihon.orgnDH(gintObiFD(Itte), gintObiFH(Itte)).oHH = Itte
            End If
        Next Itte
        ' Up to two fixed days: every hour is marked 111 with its index into gstrObiGL. Written
        ' after the single cells, they overwrite any single cell on the same day.
        For Itte = 1 To 2
            If gintObiGD(Itte) > 0 And gintObiGD(Itte) <= gintObiDay Then
                For Hour = 1 To gintObiHour
                    pintKihon.iNM(gintObiGD(Itte), Hour) = 111
                    pintKihon.orgnDH(gintObiGD(Itte), Hour).oDD = Itte
                    pintKihon.orgnDH(gintObiGD(Itte), Hour).oHH = Itte
                Next Hour
            End If
        Next Itte
        ' Only cells still 0 take the timetable kind, so fixed cells keep their marks.
        For Day = 1 To gintObiDay
            For Hour = 1 To gintObiHour
                If pintKihon.iNM(Day, Hour) = 0 Then
                    pintKihon.iNM(Day, Hour) = CShort(gintKihon.iNM(Day, Hour))
                    ' Band cells take the origin of band ObiNum and advance it, wrapping after
                    ' gintObiMax; with start 3 and 4 bands, cells get 3, 4, 1, 2. If no cell
                    ' carries ObiNum, the origin is left as is and ObiNum does not advance. Here
                    ' HH walks the days and DD the hours.
                    Select Case pintKihon.iNM(Day, Hour)
                        Case 1, 9, 17, 57
                            Itte = 0
                            For HH = 1 To gintDay
                                For DD = 1 To gintHour
                                    If ObiNum = gintobiNum(HH, DD) Then
                                        pintKihon.orgnDH(Day, Hour).oDD = HH
                                        pintKihon.orgnDH(Day, Hour).oHH = DD
                                        Itte = 1
                                        Exit For
                                    End If
                                Next DD
                                If Itte = 1 Then Exit For
                            Next HH
                            If Itte = 1 Then
                                'obinum++
                                ObiNum = ObiNum + 1
                                If ObiNum > gintObiMax Then ObiNum = 1
                            End If
                    End Select
                End If
            Next Hour
        Next Day
        ' Example: client width 600 with 5 days gives box 100, pitch 120 and gap 10, so day 2 is
        ' drawn from x = 130.
        Xsize = CSng(Picture1.ClientRectangle.Width / (gintObiDay + 1))
        XOsize = CSng(Picture1.ClientRectangle.Width / (gintObiDay))
        XGsize = (XOsize - Xsize) / 2
        Ysize = CSng(Picture1.ClientRectangle.Height / (gintObiHour + 1))
        YOsize = CSng(Picture1.ClientRectangle.Height / (gintObiHour))
        YGsize = (YOsize - Ysize) / 2

        Call Picture1_Paint()
        Call PicJ_Paint()
        Call PicY_Paint()
    End Sub

    Private Sub frmsasikae_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If modeFLG = 1 Then 'WinPointMOVE処理の場合
            modeFLG = MsgBox("帯スライド処理を行いますか", (MsgBoxStyle.YesNoCancel), "終了")
            If modeFLG = 2 Then
                eventArgs.Cancel = True
                modeFLG = 1
                Exit Sub
            End If
        End If

        ' The cancel button, a close with no swap made, or No leaves every global untouched; the
        ' run button or Yes applies.
        Select Case modeFLG
            Case 2, 7
            Case 0, 6
                modeFLG = 2
                Call SetMousePtr(gintMOUSE_DEFAULT)
                ' subSwapALL loops over gintObiDay by gintObiHour, and only afterwards do gintDay
                ' and gintHour take those sizes, before the recount routines run.
                Call subSwapALL()
                gintUpdateFlg = 1
                gstrMDataFileName = ""
                gstrReport = "帯スライド処理を行いました"
                gintOBIFLG = 0
                gintDay = gintObiDay
                gintHour = gintObiHour

                ' sJSSETALL runs again here, although subSetKotei already called it, now with the
                ' new dimensions in place.
                Call sJSSETALL()
                Call sJSSETNOKORI()
                gintUpdateFlg = 1
                Call subMenuSET()
                frmAutoReport.Show()
                frmAutoReport.frmAutoReport_Paint(frmAutoReport)
                ' The result is saved as a new file by calling the main window's Save As handler
                ' with this name; the data file name was cleared above.
                gstrDataFileName = "帯スライド処理後.ide"
                mdi2010.menuSaveAs_Click(Me, New System.EventArgs())
                ' The band number where numbering stopped becomes the next start and is written to
                ' the settings store under OBI/Start.
                gintObiStart = ObiNum
                Call SaveSetting(gconstRegName, "OBI", "Start", CStr(gintObiStart))
                Call SetMousePtr(gintMOUSE_DEFAULT)

        End Select
    End Sub
    ''' <summary>
    ''' Pressing the hour header grabs a whole row: day 0, with the hour under the pointer.
    ''' </summary>
    Private Sub PicJ_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseDown
        ' Button and Shift rescale the .NET flags to the VB6 values: left 1, right 2, middle 4;
        ' Shift 1, Ctrl 2, Alt 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        CatchDD = 0
        ' Int floors, so y from 0 to just under YOsize is hour 1.
        CatchHH = VB.Int(y / YOsize) + 1
        CatchFLG = -1
        Source = eventSender
    End Sub
    Private Sub PicJ_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim YY, TTLESN As Short
        On Error Resume Next
        If Button = 0 Then
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            Cursor.Current = Cursors.Default
        Else
            YY = 0
            TTLESN = VB.Int(y / YOsize) + 1
            ' The first move with a button held turns the press into a drag and shows the drag
            ' cursor.
            If CatchFLG < 0 Then
                CatchFLG = 1
                Cursor.Current = CurBring
                Application.DoEvents()
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a drop on an hour row. The drop day is always 0, so the swap is of whole rows, made
    ''' only when the drag began on PicJ. Dropping on the grabbed row does nothing; outside the rows
    ''' it clears the grab. Example: YOsize 40 and y 130 give row 4.
    ''' </summary>
    Private Sub PicJ_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicJ.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim YY, TTLESN As Short
        On Error Resume Next
        YY = 0
        TTLESN = VB.Int(y / YOsize) + 1
        If YY <> CatchDD Or TTLESN <> CatchHH Then
            ' A pointer above or below the header gives a row of 0 or less, or one beyond
            ' gintObiHour.
            If TTLESN <= 0 Or TTLESN > gintObiHour Then
                CatchDD = 0
                CatchHH = 0
                CatchFLG = 0
                Source = Nothing
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            ReleaseDD = YY
            ReleaseHH = TTLESN
            ReleaseFLG = 1
            If Not Source Is Nothing Then
                If Source.Name = "PicJ" Then
                    subSwapKihon()
                    Cursor.Current = Cursors.Default
                    Source = Nothing
                End If
            End If
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            ReleaseDD = 0
            ReleaseHH = 0
            ReleaseFLG = 0
            ' Only the grid is repainted, because the header labels come from gstrHour by
            ' position, not from the swapped cells.
            Call Picture1_Paint()
        End If
    End Sub
    ''' <summary>
    ''' Draws the hour labels down PicJ; nothing is drawn for 17 or more hours. The font is the row
    ''' pitch less 2%, capped at 45% of the width for more than 9 hours and otherwise at 70%. Each
    ''' label shows its first two characters, centred in its row, and one-character labels are
    ''' indented by half the font size.
    ''' </summary>
    Private Sub PicJ_Paint()
        Dim j, i As Short
        Dim sngY, sngSize, xx, YY As Single
        If gintObiHour >= 17 Then Exit Sub
        Call ClsP(PicJ)
        Dim g As Graphics
        g = Graphics.FromImage(PicJ.Image)

        '拡大縮小をかけた各文字列での行数
        sngSize = (PicJ.ClientRectangle.Height / gintObiHour) * 0.98!
        sngY = sngSize
        If gintObiHour > 9 And sngSize > PicJ.Width * 0.45! Then
            sngSize = PicJ.ClientRectangle.Width * 0.45!
        ElseIf sngSize > PicJ.Width * 0.7! Then
            sngSize = PicJ.ClientRectangle.Width * 0.7!
        End If
        PicJ.Font = CFontSize(PicJ.Font, sngSize)

        For i = 1 To gintObiHour
            YY = sngY * (i - 1) + (sngY - sngSize) / 2
            If Len(gstrHour(i)) > 1 Then
                xx = 0
                PSTRMaker(xx, YY, PicJ.Font, PicJ.ForeColor, g, VB.Left(gstrHour(i), 2))
            Else
                xx = sngSize / 2
                PSTRMaker(xx, YY, PicJ.Font, PicJ.ForeColor, g, VB.Left(gstrHour(i), 2))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Lets the user change the band of the cell pressed last (ClickDD, ClickHH) through
    ''' frmDayHourSet, then offers to renumber every band cell. Fixed cells, of kind above 100, are
    ''' refused.
    ''' </summary>
    Private Sub Picture1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.DoubleClick
        Dim i, DD As Short
        Dim Answer As Short
        Dim j, itte, oDD, oHH, DD1, HH1, HH As Short

        DD1 = pintKihon.orgnDH(ClickDD, ClickHH).oDD
        HH1 = pintKihon.orgnDH(ClickDD, ClickHH).oHH
        ' Both globals are seeded with the cell's current band number. Below, both still equal
        ' means no change, gintSelHH 0 clears the cell, and gintSelDD 0 sets the cell's kind to 1.
        gintSelHH = gintobiNum(DD1, HH1)
        gintSelDD = gintobiNum(DD1, HH1)
        If pintKihon.iNM(ClickDD, ClickHH) > 100 Then
            MsgBox("固定の時間の設定済みです。ここでは変更できません", MsgBoxStyle.OkOnly, "確認")
        Else
            frmDayHourSet.ShowDialog()
            ' An unchanged choice ends here, before the renumber prompt.
            If gintSelDD = gintSelHH Then Exit Sub
            If gintSelHH = 0 Then
                pintKihon.iNM(ClickDD, ClickHH) = 0
                pintKihon.orgnDH(ClickDD, ClickHH).oDD = 0
                pintKihon.orgnDH(ClickDD, ClickHH).oHH = 0
            Else
                If gintSelDD = 0 Then
                    pintKihon.iNM(ClickDD, ClickHH) = 1
                End If
                ' The origin becomes the first timetable cell, in day-major order, that carries
                ' the chosen band number; if none does, the origin is left as it was.
                For DD = 1 To gintDay
                    For i = 1 To gintHour
                        If gintSelHH = gintobiNum(DD, i) Then
                            pintKihon.orgnDH(ClickDD, ClickHH).oDD = DD
                            pintKihon.orgnDH(ClickDD, ClickHH).oHH = i
                            itte = 1
                            Exit For
                        End If
                    Next i
                    If itte = 1 Then Exit For
                Next DD
            End If
            Call Picture1_Paint()
            ' Renumbering rewrites the origin of every band cell of kind 1, 9, 17 or 57 from
            ' gintObiStart, wrapping as on load.
            Answer = MsgBox("帯の番号をスタート番号から振りなおしますか？", (MsgBoxStyle.YesNo), "確認")
            ' Restarting ObiNum here also changes the start value saved when the slide is applied.
            If Answer = MsgBoxResult.Yes Then
                ObiNum = gintObiStart
                For DD = 1 To gintObiDay
                    For i = 1 To gintObiHour
                        Select Case pintKihon.iNM(DD, i)
                            Case 1, 9, 17, 57
                                itte = 0
                                For oDD = 1 To gintDay
                                    For oHH = 1 To gintHour
                                        If ObiNum = gintobiNum(oDD, oHH) Then
                                            pintKihon.orgnDH(DD, i).oDD = oDD
                                            pintKihon.orgnDH(DD, i).oHH = oHH
                                            itte = 1
                                            Exit For
                                        End If
                                    Next oHH
                                    If itte = 1 Then Exit For
                                Next oDD
                                If itte = 1 Then
                                    'obinum++
                                    ObiNum = ObiNum + 1
                                    If ObiNum > gintObiMax Then ObiNum = 1
                                End If
                        End Select
                    Next i
                Next DD
                updateFLG = 1
                Call Picture1_Paint()
            End If
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Records the pressed cell both as the drag start and as the double-click target.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        CatchDD = VB.Int(X / XOsize) + 1
        CatchHH = VB.Int(y / YOsize) + 1
        ClickDD = CatchDD
        ClickHH = CatchHH
        CatchFLG = -1
        Source = eventSender
    End Sub
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim YY, TTLESN As Short

        On Error Resume Next
        If Button = 0 Then
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            Cursor.Current = Cursors.Default
        Else
            ' Moving outside the grid with a button held drops the grab and releases mouse
            ' capture; with CatchDD and CatchHH both 0, a later swap call returns at once.
            If Not Picture1.ClientRectangle.Contains(eventArgs.X, eventArgs.Y) Then
                CatchDD = 0
                CatchHH = 0
                CatchFLG = 0
                Cursor.Current = Cursors.Default
                Picture1.Capture = False
            End If
            YY = VB.Int(X / XOsize) + 1
            TTLESN = VB.Int(y / YOsize) + 1
            If CatchFLG < 0 Then
                CatchFLG = 1
                Cursor.Current = CurBring
                Application.DoEvents()
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the grabbed and dropped cells when the drag began in Picture1 and ends on another
    ''' cell. Releasing on the pressed cell, as a click or double-click does, only clears the grab.
    ''' </summary>
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim YY, TTLESN As Short
        On Error Resume Next
        YY = VB.Int(X / XOsize) + 1
        TTLESN = VB.Int(y / YOsize) + 1
        If YY = CatchDD And TTLESN = CatchHH Then
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            Source = Nothing
        Else
            ReleaseDD = YY
            ReleaseHH = TTLESN
            ReleaseFLG = 1
            If Not Source Is Nothing Then
                If Source.Name = "Picture1" Then
                    subSwapKihon()
                    Source = Nothing
                End If
            End If
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            ReleaseDD = 0
            ReleaseHH = 0
            ReleaseFLG = 0
            Call Picture1_Paint()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Redraws every cell from pintKihon. Fixed days use colour 62 with their gstrObiGL name,
    ''' single fixed cells colour 6 with their gstrObiFL name. Other cells use the colour of their
    ''' kind and show the band number of their origin, blank when either origin field is 0.
    ''' </summary>
    Private Sub Picture1_Paint()
        Dim DD, TTLESN, i, j As Short
        Dim YY, sngY, YYY, XXX, wsize As Single
        Dim stritem As String
        sngY = Picture1.ClientRectangle.Height / gintObiHour
        YYY = sngY
        ' The font starts at the row pitch, drops to a quarter of the box width when two
        ' characters would not fit, and is capped at three quarters of the box height.
        If sngY * 2 > Xsize Then
            sngY = (Xsize) / 4
        End If
        If sngY > Ysize / 1.333! Then sngY = Ysize / 1.333!
        Picture1.Font = CFontSize(Picture1.Font, sngY)
        ' Example: height 400 with 8 hours gives 50; a box about 44.4 high caps this near 33.3, so
        ' a box 100 wide gives wsize 3, rounded half up by adding 0.5 before Int.
        wsize = Xsize / sngY
        wsize = Int(wsize + 0.5)
        On Error Resume Next
        Call ClsP(Picture1)
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(Picture1.Image)
        For DD = 1 To gintObiDay
            For TTLESN = 1 To gintObiHour
                j = pintKihon.orgnDH(DD, TTLESN).oDD
                YY = pintKihon.orgnDH(DD, TTLESN).oHH
                Select Case pintKihon.iNM(DD, TTLESN)
                    Case 111
                        PRcaMaker(ClsO(62), g, XOsize * (DD - 1) + XGsize, YOsize * (TTLESN - 1) + YGsize, Xsize, Ysize)
                        stritem = VB.Left(Trim(gstrObiGL(j)), wsize)
                    Case 101
                        PRcaMaker(ClsO(6), g, XOsize * (DD - 1) + XGsize, YOsize * (TTLESN - 1) + YGsize, Xsize, Ysize)
                        stritem = VB.Left(Trim(gstrObiFL(j)), wsize)
                    Case Else
                        PRcaMaker(ClsO(pintKihon.iNM(DD, TTLESN)), g, XOsize * (DD - 1) + XGsize, YOsize * (TTLESN - 1) + YGsize, Xsize, Ysize)
                        ' Widths 3 to 7 prefix 帯 to a right-aligned three-character number, widths
                        ' 0 to 2 show two characters, and wider cells show three characters
                        ' without the prefix.
                        Select Case wsize
                            Case 4, 5, 6, 7
                                stritem = "帯" & VB.Right("   " & gintobiNum(j, YY), 3)
                            Case 3
                                stritem = "帯" & VB.Right("   " & gintobiNum(j, YY), 3)
                            Case 0, 1, 2
                                stritem = VB.Right("   " & gintobiNum(j, YY), 2)
                            Case Else
                                stritem = VB.Right("   " & gintobiNum(j, YY), 3)
                        End Select
                        If j = 0 Or YY = 0 Then stritem = ""
                End Select
                XXX = XOsize * (DD - 1) + XGsize
                YYY = YOsize * (TTLESN - 1) + YGsize
                PSTRMaker(XXX, YYY, Picture1.Font, Picture1.ForeColor, g, stritem)
            Next TTLESN
        Next DD
        g.Dispose()
    End Sub

    Private Sub Picture1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.MouseLeave
        Source = Nothing
    End Sub

    ''' <summary>
    ''' Keeps the hit-test pitch in step with the picture size, using the same formulas as on load.
    ''' </summary>
    Private Sub Picture1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture1.Resize
        Xsize = CSng(Picture1.ClientRectangle.Width / (gintObiDay + 1))
        XOsize = CSng(Picture1.ClientRectangle.Width / (gintObiDay))
        XGsize = (XOsize - Xsize) / 2
        Ysize = CSng(Picture1.ClientRectangle.Height / (gintObiHour + 1))
        YOsize = CSng(Picture1.ClientRectangle.Height / (gintObiHour))
        YGsize = (YOsize - Ysize) / 2
    End Sub

    Private Sub PicJ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicJ.MouseLeave
        Source = Nothing
    End Sub

    ''' <summary>
    ''' Pressing the day header grabs a whole column: the day under the pointer, with hour 0.
    ''' </summary>
    Private Sub PicY_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        CatchDD = Int(X / XOsize) + 1
        CatchHH = 0
        CatchFLG = -1
        Source = eventSender
    End Sub
    Private Sub PicY_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim DDLESN, JJJJ As Short
        On Error Resume Next
        If Button = 0 Then
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
        Else
            DDLESN = VB.Int(X / XOsize) + 1
            JJJJ = 0
            If CatchFLG < 0 Then
                CatchFLG = 1
                Cursor.Current = CurBring
                Application.DoEvents()
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a drop on a day column. Whole columns are swapped when the drag began on PicY.
    ''' Dropping on the grabbed day does nothing; left or right of the days it clears the grab.
    ''' </summary>
    Private Sub PicY_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles PicY.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim DDLESN, JJJJ As Short
        On Error Resume Next
        DDLESN = VB.Int(X / XOsize) + 1
        JJJJ = 0
        If DDLESN <> CatchDD Or JJJJ <> CatchHH Then
            If DDLESN <= 0 Or DDLESN > gintObiDay Then
                CatchDD = 0
                CatchHH = 0
                CatchFLG = 0
                Source = Nothing
                Exit Sub
            End If
            ReleaseDD = DDLESN
            ReleaseHH = JJJJ
            ReleaseFLG = 1
            If Not Source Is Nothing Then
                If Source.Name = "PicY" Then
                    subSwapKihon()
                    Source = Nothing
                End If
            End If
            CatchDD = 0
            CatchHH = 0
            CatchFLG = 0
            ReleaseDD = 0
            ReleaseHH = 0
            ReleaseFLG = 0
            Call Picture1_Paint()
        End If
    End Sub
    ''' <summary>
    ''' Draws the day labels across PicY when there are 1 to 12 days and gintOBIFLG is 0 or less.
    ''' Each label starts at its column's left edge plus half the slack between column width and
    ''' font size. A label starting with a weekday kanji shows only that character; others show
    ''' three.
    ''' </summary>
    Private Sub PicY_Paint()
        Dim j, i As Short '文字数合わせ
        Dim xx, sngY, YY, YYY As Single
        Call ClsP(PicY)
        Dim g As Graphics
        g = Graphics.FromImage(PicY.Image)
        If gintObiDay <= 12 And gintObiDay > 0 Then
            xx = PicY.Width / gintObiDay
            sngY = xx
            If xx > PicY.Height / 1.333! Then xx = PicY.Height / 1.333!
            PicY.Font = CFontSize(PicY.Font, xx)
            YYY = 0
            If gintOBIFLG > 0 Then
                If gintHour * gintObiDay > 99 Then
                    PicY.Font = CFontSize(PicY.Font, xx * 0.6)
                    YYY = 0
                End If
            End If
            For i = 1 To gintObiDay
                YY = sngY * (i - 1) + (sngY - xx) * 0.5
                If gintOBIFLG <= 0 Then
                    Select Case VB.Left(gstrDay(i), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            PSTRMaker(YY, YYY, PicY.Font, PicY.ForeColor, g, VB.Left(gstrDay(i), 1))
                        Case Else
                            PSTRMaker(YY, YYY, PicY.Font, PicY.ForeColor, g, VB.Left(gstrDay(i), 3))
                    End Select
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' F1 on the form or on any of these controls opens help with an empty context.
    ''' </summary>
    Private Sub frmsasikae_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp, _Command1_0.KeyUp, _Command1_1.KeyUp, _Command1_2.KeyUp, PictIcon.KeyUp, PicJ.KeyUp, PicY.KeyUp, Frame3.KeyUp, Picture1.KeyUp
        If e.KeyCode = Keys.F1 Then Call subHELPOpen("")
    End Sub
    Private Sub PicY_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicY.MouseLeave
        Source = Nothing
    End Sub
End Class
