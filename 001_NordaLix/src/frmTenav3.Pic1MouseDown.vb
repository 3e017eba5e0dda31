' Handles a mouse press on the Pic1 grid by turning the press point into a grid cell, finding the
' entry stored there and loading it into TeDDS as the source of a drag. The column picks the cell
' through intNarabiD and intNarabiH, and the row's TenatblVI record says which table to read:
' InTeach, InLesson, InClass or InRoom. While resolving, the handler also builds a cursor-sized
' picture of the pressed cell into NewIcn, using temporarily swapped Xdiff, Ydiff and P1FS. TeDDS
' and TeDDD are cleared first, TeMigi is re-snapshotted from TeDDS after each stage, and the mask
' checks come after the table lookup. The run-length and alignment fix-up of sHH and sKnum comes
' last.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenav3
    Inherits System.Windows.Forms.Form
#Region "Pic1_MouseDown - Handles Pic1.MouseDown"
    ''' <summary>
    ''' Every early Exit Sub leaves TeDDS cleared or only partly filled. Code that reads TeDDS after
    ''' this handler cannot assume a drag source was set.
    ''' </summary>
    Private Sub Pic1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        ' MouseButtons values are bit flags starting at &H100000, so integer division maps Left to
        ' 1, Right to 2 and Middle to 4.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' ShiftKeyDown converts to -1 when True, so Abs gives 1 with Shift held and 0 otherwise.
        Dim Shift As Integer = System.Math.Abs(CInt(My.Computer.Keyboard.ShiftKeyDown))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        Dim Index As Integer = eventSender.Tag
        Dim DRGD As Integer
        Dim jj As Integer
        Dim cc As Integer
        Dim ocnt As Integer
        Dim Oyasw As Integer
        Dim OcurOptLesy As Integer
        Dim OcurOptLesXd As Integer
        Dim OcurOptLesYh As Integer
        Dim RampL As Integer
        ' Both records are reset before anything else, so a press that exits early never leaves
        ' values from an earlier drag behind.
        Call sTeTCRTClear(TeDDS)
        Call sTeTCRTClear(TeDDD)


        Dim ii As Integer
        Dim cntKnaiZ As Integer
        Dim UWGentei As Integer
        Dim FgCONFLICT As Integer
        Dim cwak As Integer

        ocnt = 0
        Oyasw = 0


        RampL = 1

        ' sSJ is zeroed here; the run-length count near the end uses it to choose between the
        ' JUGYO and Sentaku tables.
        TeDDS.sSJ = 0
        TeMigi = TenaDDSClones(TeDDS)

        ' Pixel position is divided by the cell size to get a zero-based column. A press left of
        ' the grid would give a negative value, so it is clamped to 0.
        curOptLesxMS = VB.Int(X / Xdiff)
        If curOptLesxMS < 0 Then curOptLesxMS = 0
        curOptLesyMS = VB.Int(Y / Ydiff)

        ' CShort of True is -1, so for any column other than 0 the index becomes column + Xstart -
        ' 1. For example, column 3 with Xstart 2 gives 4. Column 0 always maps to index 0.
        TeDDS.sDD = intNarabiD(((1 - curOptLesxMS - Xstart) * CShort(curOptLesxMS <> 0)))
        TeDDS.sHH = intNarabiH(((1 - curOptLesxMS - Xstart) * CShort(curOptLesxMS <> 0)))
        ' Negative entries from the lookup tables are clamped so they can be used as array
        ' indexes.
        If TeDDS.sDD < 0 Then TeDDS.sDD = 0
        If TeDDS.sHH < 0 Then TeDDS.sHH = 0
        ' When the mask is active (iNM(0,0) non-zero), a positive mask value at the pressed cell
        ' blocks the press before any icon or state is built. VB's And evaluates both sides, so
        ' iNM(sDD, sHH) is always read.
        If gintMASK.iNM(0, 0) <> 0 And (gintMASK.iNM(TeDDS.sDD, TeDDS.sHH) > 0) Then
            Exit Sub
        End If


        ' The drag icon is drawn off-screen into a bitmap the size of the system cursor. SplitFlg
        ' stays True only while Disp1 draws into it.
        DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
        Dim objGrp As Graphics = Graphics.FromImage(DispIcn)
        SplitFlg = True
        objGrp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Dim Ohako As Single
        Dim Oyako As Single
        Dim OooP1FS As Single
        ' The real cell size and font size are saved so they can be restored after the icon is
        ' drawn.
        Ohako = Xdiff
        Oyako = Ydiff
        OooP1FS = P1FS

        ' Disp1 sizes its output from Xdiff, Ydiff and P1FS, so these are set to the cursor size
        ' for the icon. The font scales by the same width ratio: Xdiff 40, cursor 32 and P1FS 10
        ' give 8.
        Xdiff = SystemInformation.CursorSize.Width
        Ydiff = SystemInformation.CursorSize.Height
        P1FS = P1FS * Xdiff / Ohako

        ' Disp1 redraws only the pressed cell into objGrp, and IcnMakeT2 turns that bitmap into
        ' NewIcn for the form.
        Call Disp1(curOptLesxMS, curOptLesyMS, CInt(0), objGrp)
        Call IcnMakeT2(NewIcn, DispIcn, Me)
        ' The values are restored straight after drawing. Leaving the cursor sizes in place would
        ' shift every later cell calculation and redraw of the grid.
        Xdiff = Ohako
        Ydiff = Oyako
        P1FS = OooP1FS

        objGrp.Dispose()

        SplitFlg = False


        ' The press point is kept in Xon and Yon for code that runs after this handler.
        Xon = X
        Yon = Y
        ' The Shift state is copied into both records; the fix-up at the end of this handler reads
        ' TeDDS.Shift.
        TeDDS.Shift = Shift
        TeDDD.Shift = Shift

        ' The row index uses the same mapping as the column: row 2 with Ystart 1 gives 2, and row
        ' 0 gives 0.
        cc = (((1 - curOptLesyMS - Ystart) * CShort(curOptLesyMS <> 0)))
        ' cntKnaiZ and cwak are given a floor of 1 here but are not read again in this handler.
        cntKnaiZ = TenatblVI(cc).crltNumV
        If cntKnaiZ < 1 Then cntKnaiZ = 1
        cwak = cntKnaiZ

        ' Rows past TenatblVICnt end the handler with TeDDS holding only the cell and Shift values
        ' set above.
        If cc > TenatblVICnt Then Exit Sub

        ' sCRLT is the row's kind. Cases 4, 3, 1 and 2 select which table pair is read for this
        ' cell, and any other value skips the lookup, leaving ocnt and Oyasw at 0.
        TeDDS.sCRLT = TenatblVI(cc).crltV
        Select Case TeDDS.sCRLT
            Case 4
                TeDDS.sTC = 0
                ' For this row kind, crltNumV is the index into InTeach and InTeach2. TeMigi is
                ' re-snapshotted so it holds the index even if a check below exits.
                TeDDS.sTT = TenatblVI(cc).crltNumV
                TeMigi = TenaDDSClones(TeDDS)
                '     片付け
                If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                    ' An index outside 1..gintTeach cannot be looked up, so sTT is zeroed and the
                    ' press is ignored.
                    TeDDS.sTT = 0
                    Exit Sub
                End If
                ' A zero in intNum(0) means the cell holds nothing to drag.
                If InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                ' A zero option code at slot 1 also ends the press. Only this branch checks for
                ' zero; in the other branches a zero falls into the below-19 band.
                If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                ' The slot-1 option code in intHOPT(1) picks the path. Below 19 the entry is
                ' loaded from slot 1 through sTeJJCRSTSet and the drag continues.
                If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                    TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                ElseIf InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then 'kakuteib
                    ' Codes 30 to 38 also continue, but through sTeSSCRSTSet with a matching CRLT
                    ' entry of Sentaku(sJJ).
                    TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    ' The match is the first CRLT entry whose intT equals sTT and whose jFlg has
                    ' "○" at the character position given by intKnum(1).
                    For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                            Exit For
                        End If
                    Next
                    ' A loop that finds no match ends with ii = intCRLTMAX + 1, so it falls back
                    ' to entry 1.
                    If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                    Call sTeSSCRSTSet(TeDDS, ii)
                    TeMigi = TenaDDSClones(TeDDS)
                Else  'That's all
                    ' Codes 19 to 28 load the entry and snapshot it into TeMigi, then clear TeDDS
                    ' and TeDDD. No drag starts, but TeMigi keeps the resolved values.
                    If InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                        TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    ElseIf InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then 'OOkkk
                        ' Code 29 and codes 39 to 48 do the same with a CRLT match, so TeMigi
                        ' holds the matched entry while the drag records are cleared.
                        TeDDS.sJJ = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                            If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(ii).intT And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InTeach(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                Exit For
                            End If
                        Next
                        If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                        Call sTeSSCRSTSet(TeDDS, ii)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    Else
                        ' Codes of 49 and above leave nothing to drag.
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    End If
                End If
                ' ocnt and Oyasw carry the entry number and option code into the mask checks after
                ' the Select.
                ocnt = TeDDS.sJJ
                Oyasw = InTeach2(TeDDS.sTT).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            Case 3 'Lesson
                ' sTC records which table the entry came from: 0 for this branch, 3 here, 1 for
                ' case 1 and 2 for case 2.
                TeDDS.sTC = 3
                TeDDS.sLL = TenatblVI(cc).crltNumV
                TeMigi = TenaDDSClones(TeDDS)
                '     片付け
                If TeDDS.sLL < 1 Or TeDDS.sLL > gintLesson Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                If InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                ' The same option-code bands as case 4 apply, read from InLesson2, with the CRLT
                ' match done on intL instead of intT.
                If InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                    TeDDS.sJJ = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                ElseIf InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then 'kakuteib
                    TeDDS.sJJ = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(ii).intL And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                            Exit For
                        End If
                    Next
                    If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                    Call sTeSSCRSTSet(TeDDS, ii)
                    TeMigi = TenaDDSClones(TeDDS)
                Else  'That's all
                    If InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                        TeDDS.sJJ = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    ElseIf InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then 'OOkkk
                        TeDDS.sJJ = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                            If TeDDS.sLL = Sentaku(TeDDS.sJJ).CRLT(ii).intL And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InLesson(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                Exit For
                            End If
                        Next
                        If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                        Call sTeSSCRSTSet(TeDDS, ii)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    Else
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    End If
                End If
                ocnt = TeDDS.sJJ
                Oyasw = InLesson2(TeDDS.sLL).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            Case 1 ' Class
                ' This mirrors the case 3 branch with InClass and InClass2, bounded by gintClass
                ' and matched on intC.
                TeDDS.sTC = 1
                TeDDS.sCC = TenatblVI(cc).crltNumV
                TeMigi = TenaDDSClones(TeDDS)
                '     片付け
                If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                If InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 19 Then
                    TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                ElseIf InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) > 29 And InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 39 Then 'kakuteib
                    TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                    TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                    TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                    TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                    For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                            Exit For
                        End If
                    Next
                    If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                    Call sTeSSCRSTSet(TeDDS, ii)
                    TeMigi = TenaDDSClones(TeDDS)
                Else  'That's all
                    If InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 29 Then
                        TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    ElseIf InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1) < 49 Then 'OOkkk
                        TeDDS.sJJ = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(1)
                        TeDDS.sjNUM = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(1)
                        TeDDS.sKnum = InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1)
                        TeDDS.sOPT = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
                        For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                            If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(ii).intC And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InClass(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(1), 1) = "○" Then
                                Exit For
                            End If
                        Next
                        If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1
                        Call sTeSSCRSTSet(TeDDS, ii)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    Else
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    End If
                End If
                ocnt = TeDDS.sJJ
                Oyasw = InClass2(TeDDS.sCC).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(1)
            Case 2 '教室表示
                TeDDS.sTC = 2
                TeDDS.sRR = TenatblVI(cc).crltNumV
                DRGD = TeDDS.sRR
                ' RampL is fixed at 1 earlier in this handler, so every InRoom read in this branch
                ' uses slot 1, the same slot the other branches use.
                TeDDS.sRk = 1
                TeMigi = TenaDDSClones(TeDDS)
                '     片付け
                If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                If InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(0) = 0 Then
                    Call sTeTCRTClear(TeDDS)
                    Exit Sub
                End If
                ' The bands match the other branches. Only the 30-to-38 path differs: it picks a
                ' CRLT entry and copies its intT, intC and intL into TeDDS.
                If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL) < 19 Then
                    TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(RampL)
                    TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(RampL)
                    TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(RampL)
                    TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL)
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                ElseIf InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL) > 29 And InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL) < 39 Then 'kakuteib
                    ' The entry number and cell are copied into locals so the conflict scan below
                    ' reads the same cell even though TeDDS fields change.
                    TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(RampL)
                    OcurOptLesy = TeDDS.sJJ
                    TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(RampL)
                    TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(RampL)
                    TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL)
                    OcurOptLesXd = TeDDS.sDD
                    OcurOptLesYh = TeDDS.sHH
                    ' FgCONFLICT counts slots 1..RampL whose entry differs from sJJ. With RampL 1,
                    ' slot 1 is where sJJ was just read, so the count is 0.
                    UWGentei = RampL
                    FgCONFLICT = 0
                    For ii = 1 To RampL
                        If InRoom(DRGD).DDHH(OcurOptLesXd, OcurOptLesYh).intNum(ii) <> OcurOptLesy Then
                            FgCONFLICT = FgCONFLICT + 1
                        End If
                    Next
                    'conflict case in RoomView
                    For ii = 1 To Sentaku(OcurOptLesy).intCRLTMAX
                        ' With UWGentei 1 and FgCONFLICT 0, the difference is 1, so only the else
                        ' path runs. It takes the first CRLT entry whose intR is this room and
                        ' whose jFlg has "○" at sKnum.
                        If UWGentei - FgCONFLICT > 1 Then
                            'conflict case in RoomView
                            If TeDDS.sjNUM = InRoom2(DRGD).DDHH(OcurOptLesXd, OcurOptLesYh).intJnum(RampL - 1) And Mid(Sentaku(OcurOptLesy).CRLT(ii).jFlg, TeDDS.sKnum, 1) = "○" Then 'もしcaseが矛盾を抱えていた場合
                                UWGentei = UWGentei - 1 'find next
                            ElseIf DRGD = Sentaku(OcurOptLesy).CRLT(ii).intR And Mid(Sentaku(OcurOptLesy).CRLT(ii).jFlg, TeDDS.sKnum, 1) = "○" Then 'もしcaseが矛盾を抱えていない場合
                                Exit For 'I want find this opt
                            End If
                        Else 'last selection please
                            If DRGD = Sentaku(OcurOptLesy).CRLT(ii).intR And Mid(Sentaku(OcurOptLesy).CRLT(ii).jFlg, TeDDS.sKnum, 1) = "○" Then
                                Exit For
                            End If
                        End If
                    Next
                    'this case lastest selection
                    If ii > Sentaku(OcurOptLesy).intCRLTMAX Then
                        ' Unlike the other branches, a failed search here falls back to the last
                        ' CRLT entry rather than the first.
                        ii = Sentaku(OcurOptLesy).intCRLTMAX
                    End If
                    ' JNO records which CRLT entry was chosen, and that entry's intT, intC and
                    ' intL fill in TeDDS before sTeSSCRSTSet runs.
                    TeDDS.JNO = ii
                    TeDDS.sTT = Sentaku(OcurOptLesy).CRLT(ii).intT
                    TeDDS.sCC = Sentaku(OcurOptLesy).CRLT(ii).intC
                    TeDDS.sLL = Sentaku(OcurOptLesy).CRLT(ii).intL

                    Call sTeSSCRSTSet(TeDDS, ii)
                    TeMigi = TenaDDSClones(TeDDS)
                Else  'That's all
                    If InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL) < 29 Then
                        TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(RampL)
                        TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(RampL)
                        TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(RampL)
                        TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL)
                        Call sTeJJCRSTSet(TeDDS)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    ElseIf InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL) < 49 Then 'OOkkk
                        ' Codes 29 and 39 to 48 match on intR with the same first-entry fallback,
                        ' then clear both drag records after snapshotting into TeMigi.
                        TeDDS.sJJ = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intNum(RampL)
                        TeDDS.sjNUM = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intJnum(RampL)
                        TeDDS.sKnum = InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(RampL)
                        TeDDS.sOPT = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL)
                        For ii = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                            If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(ii).intR And Mid$(Sentaku(TeDDS.sJJ).CRLT(ii).jFlg, InRoom(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intKnum(RampL), 1) = "○" Then
                                Exit For
                            End If
                        Next
                        If ii > Sentaku(TeDDS.sJJ).intCRLTMAX Then ii = 1

                        Call sTeSSCRSTSet(TeDDS, ii)
                        TeMigi = TenaDDSClones(TeDDS)
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    Else
                        Call sTeTCRTClear(TeDDS)
                        Call sTeTCRTClear(TeDDD)
                        Exit Sub
                    End If
                End If
                ' These set ocnt and Oyasw for the mask checks in the same way as the other
                ' branches.
                ocnt = TeDDS.sJJ
                Oyasw = InRoom2(TeDDS.sRR).DDHH(TeDDS.sDD, TeDDS.sHH).intHOPT(RampL)
        End Select
        ' The three mask checks run in a fixed order, and the first that hits ends the press. Each
        ' one fires on either a positive check function result or an optMASK of 1 on the entry's
        ' own record.
        If gintTeachMASK = 1 Then
            ' Teach is indexed by sTT, which was set by the case 4 branch or by the CRLT entry
            ' chosen in case 2.
            If (fTeachMASKCheck(ocnt, Oyasw, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1) Then
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        ' Class_Renamed is indexed by sCC, which comes from the case 1 branch or from the case 2
        ' CRLT pick.
        If gintClassMASK = 1 Then
            If (fClassMASKCheck(ocnt, Oyasw, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1) Then
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        ' Lesson is indexed by sLL, which comes from the case 3 branch or from the case 2 CRLT
        ' pick.
        If gintLessonMASK = 1 Then
            If (fLessonMASKCheck(ocnt, Oyasw, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1) Then
                TeDDD.sLL = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If
        ' sLEN counts how many JYU slots of the entry carry the same intJnum as the pressed one. A
        ' count of 3 means the entry spans three slots sharing sjNUM.
        TeDDS.sLEN = 0
        ' sSJ was zeroed at the top, so JUGYO is read only if it is 1 by this point; otherwise
        ' Sentaku is read.
        If TeDDS.sSJ = 1 Then
            With JUGYO(TeDDS.sJJ)
                For jj = 1 To .JYU.numMAX
                    If TeDDS.sjNUM = .JYU.intJnum(jj) Then
                        TeDDS.sLEN = TeDDS.sLEN + 1
                    End If
                Next
            End With
        Else
            With Sentaku(TeDDS.sJJ)
                For jj = 1 To .JYU.numMAX
                    If TeDDS.sjNUM = .JYU.intJnum(jj) Then
                        TeDDS.sLEN = TeDDS.sLEN + 1
                    End If
                Next
            End With
        End If
        ' TeMigi gets the count directly because it was last cloned before sLEN was computed.
        TeMigi.sLEN = TeDDS.sLEN
        If TeDDS.sLEN = 0 Then
            TeDDS.sLEN = TeDDS.sLEN
        End If
        ' For a multi-slot entry pressed on a slot other than its sjNUM one, sHH moves by sjNUM -
        ' sKnum. For example, sHH 5, sjNUM 1 and sKnum 3 give 3, clamped at 0.
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum
            If TeDDS.sHH < 0 Then TeDDS.sHH = 0
            TeMigi.sHH = TeDDS.sHH
            ' Shift was stored as 0 or 1 near the top, and both pass this test. When it passes,
            ' sKnum is realigned to sjNUM in both records.
            If TeDDS.Shift <= 1 Then
                TeDDS.sKnum = TeDDS.sjNUM
                TeMigi.sKnum = TeDDS.sjNUM
            End If
        End If
    End Sub
#End Region
End Class
