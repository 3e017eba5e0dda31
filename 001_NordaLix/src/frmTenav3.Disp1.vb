' Draws one cell of a day-by-period template grid onto a given Graphics: the corner, a header row
' of day and period labels, a header column of entity names, or a body cell. A body cell maps its
' column to a day and period via intNarabiD/intNarabiH and its row to a teacher, class, room or
' lesson via TenatblVI. It reads that slot from the 定義 tables and resolves the item from JUGYO or
' a matching Sentaku entry. It then draws a ClsO symbol plus borders, masks, drag marks, text
' lines and a count badge. Lookups reach the text through form fields and kCNT, and day labels
' need cells drawn left to right because of IntDateOfGstrDay.
Partial Class frmTenav3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the Font object Disp1 last put on Pic1, so the next call can dispose it after a
    ''' replacement is assigned. It is Nothing until the first call, so the font Pic1 had before
    ''' that call is never disposed here.
    ''' </summary>
    Private disp1Font As Font

#Region "表示"
    ''' <summary>
    ''' i is the column index and j the row index, with 0 meaning the header row or column. GRP is
    ''' the surface every FandS call draws on. Positions are built from i and j times the cell size
    ''' Xdiff by Ydiff, and aida serves as a small margin.
    ''' </summary>
    Public Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)
        Dim iR As Integer
        Dim iC As Integer
        Dim iL As Integer
        Dim kCNT As Integer
        Dim bretu As Integer
        Dim stRENBP As Integer
        Dim strTeian As TENAOSI.tblTEIAN
        Dim tblHYOUKA As AIgogo.tblHYOUKA
        Dim sJJKnum As Integer
        Dim iT As Integer
        Dim iW As Integer
        Dim ldy As Integer
        Dim htBangou1 As Integer
        Dim tmpcRCrR As Integer
        Dim intTryNum As Integer
        Dim pdd As Integer
        Dim Mobi1 As Integer
        Dim Hnum As Integer
        Dim ClsONumOfT As Integer
        Dim tmpKmk As Object
        Dim rmgNo As Integer
        Dim ChkDouble As Integer
        Dim TenarbV As Integer
        Dim Gstr As String
        Dim fx1 As Single
        Dim fy1 As Single
        Dim TESENS As Single
        ' TESENS is the pen width given to every line call and also the inset for the coloured
        ' inner outlines. For example, with Xdiff 40 and TESENS 2 the inner outline ends at iXdiff
        ' + 38 instead of iXdiff + 40.
        TESENS = 2

        ' Under On Error Resume Next, any statement that raises, such as an array index past its
        ' bound, is skipped and the next one runs. A variable whose assignment fails keeps its
        ' earlier value, so later drawing goes on with what it held before.
        On Error Resume Next

        ' Captured before Pic1.Font is replaced, so the old object can be released once the new
        ' one is in place.
        Dim oldFont As Font = disp1Font
        ' Font size is P1FS scaled by the two 定義 ratios and divided by 13.33, with P1FS held to at
        ' least 0.1 so the size stays positive. For example, P1FS 20 with both ratios 1 gives
        ' about 1.5. Every text call below passes Pic1.Font, so this size applies to all labels of
        ' the cell.
        If P1FS > 0.1 Then
            Pic1.Font = New Font(Pic1.Font.FontFamily, (P1FS * 定義.GSngSysFntHRatio * 定義.gintFontRatiov2 / 13.33))
        Else
            Pic1.Font = New Font(Pic1.Font.FontFamily, (0.1 * 定義.GSngSysFntHRatio * 定義.gintFontRatiov2 / 13.33))
        End If
        disp1Font = Pic1.Font
        ' The previous font is disposed only when it exists and is a different object from the one
        ' just set. Repeated calls therefore do not pile up Font objects, and the font Pic1 is
        ' currently using is never disposed.
        If Not oldFont Is Nothing AndAlso Not oldFont Is disp1Font Then oldFont.Dispose()

        '拡張縮小面積を設定
        If i = 0 And j = 0 Then '--------------------------------------------------------------ABC
            ' The corner cell (i = 0 and j = 0) is drawn at the origin, one margin aida smaller
            ' than a cell in each direction, light grey with a grey QBColor(8) outline. Nothing
            ' else is drawn for it.
            Call FandS.PRFLMaker(GRP, 0, 0, (Xdiff - aida), (Ydiff - aida), RGB(240, 240, 240)) 'Ｂ色塗り
            Call FandS.PRLNMaker(GRP, 0, 0, (Xdiff - aida), (Ydiff - aida), QBColor(8), TESENS)    'Ｃ線
            Call FandS.POLNMaker(GRP, 0, 0, (Xdiff - aida), (Ydiff - aida), QBColor(8), TESENS)    'Ａ色抜き
        Else '------------------------------------------------------------------------------DEF
            ' Every other cell starts by calling siCRLTJSClear and zeroing the per-cell markers.
            ' These are ClsONumOfT (the JUGYO or Sentaku number found), htBangou1 (the slot code),
            ' pdd (the drag match level) and ChkDouble (how many items share the slot).
            Call siCRLTJSClear()
            ClsONumOfT = 0
            htBangou1 = 0
            pdd = 0
            ChkDouble = 0   '重複チェックフラグ

            ' The cell origin is the index times the cell size. For example, i = 3 and j = 2 with
            ' Xdiff 40 and Ydiff 30 put the cell at (120, 60).
            iXdiff = i * Xdiff
            jYdiff = j * Ydiff

            ' When SplitFlg is True both offsets are forced to 0, so the cell is drawn at the
            ' origin of GRP instead of at its grid position.
            If SplitFlg = True Then '改ページの時
                iXdiff = 0
                jYdiff = 0
            End If


            ' Cells in the header row or header column get the light grey background first. Body
            ' cells are not filled at this point; they only get borders, symbols and text drawn
            ' over them.
            If i = 0 Or j = 0 Then
                Call FandS.PRFLMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - aida), (jYdiff + Ydiff - aida), RGB(240, 240, 240))
                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - aida), (jYdiff + Ydiff - aida), QBColor(8), TESENS)
            End If

            ' VB converts True to -1, so iW = (1 - i - Xstart) * -1 = i + Xstart - 1 for i ≠ 0,
            ' and 0 for i = 0. For example, i = 3 and Xstart = 2 give iW = 4. iW is the position
            ' in the AIgogo column order, so a larger Xstart shifts which day and period a screen
            ' column shows.
            iW = (1 - i - Xstart) * (i <> 0) '横(1行目表頭
            ' Mobi1 and Hnum are the day and period of this column. They index gstrDay and
            ' gstrHour for the header labels and select the (day, period) slot in every DDHH and
            ' iNM table read below.
            Mobi1 = AIgogo.intNarabiD(iW)
            Hnum = AIgogo.intNarabiH(iW)

            'ここからテンプレートの変更-------------------------
            'テンプレート縦の場所を調べます
            TenarbV = (1 - j - Ystart) * (j <> 0)
            ' TenarbV follows the same rule as iW, using j and Ystart: j + Ystart - 1 for j ≠ 0,
            ' and 0 for the header row. Outside 0..TenatblVICnt the method returns, after only the
            ' header fill above, so rows beyond the template get no border or content.
            If TenarbV < 0 Then Exit Sub '第１行目は縦タイトル行です
            If TenarbV > TenatblVICnt Then Exit Sub
            ' iT takes the row's entity number whatever the row kind, so on class, room or lesson
            ' rows it holds that number too. The iT < 0 empty-cell test and the iT <= gintTeach
            ' guard on the teacher mask both read this value.
            iT = TenatblVI(TenarbV).crltNumV
            ' crltV gives the row kind: 4 teacher, 1 class, 2 room, 3 lesson, matching the name
            ' tables the header column draws from. For each kind the method exits when the entity
            ' number exceeds that kind's count or iW exceeds 224. A crltV outside 1..4 passes with
            ' no check.
            If TenatblVI(TenarbV).crltV = 4 Then 'テンプレート並び枠（縦）取得()
                iT = TenatblVI(TenarbV).crltNumV
                If iT > 定義.gintTeach Then
                    Exit Sub
                End If
                If iW > 224 Then Exit Sub
            ElseIf TenatblVI(TenarbV).crltV = 1 Then
                iC = TenatblVI(TenarbV).crltNumV
                If iC > 定義.gintClass Then
                    Exit Sub
                End If
                If iW > 224 Then Exit Sub
            ElseIf TenatblVI(TenarbV).crltV = 2 Then
                iR = TenatblVI(TenarbV).crltNumV
                If iR > 定義.gintRoom Then
                    Exit Sub
                End If
                If iW > 224 Then Exit Sub
            ElseIf TenatblVI(TenarbV).crltV = 3 Then
                iL = TenatblVI(TenarbV).crltNumV
                If iL > 定義.gintLesson Then
                    Exit Sub
                End If
                If iW > 224 Then Exit Sub
            End If

            'テンプレート並び枠（縦）取得後
            'tark%の都合で偶数曜日に罫線を引く
            If i > 0 And j > 0 And (Mobi1 Mod 2) = 0 Then '2行目以降、偶数の時
                '偶数時は白線を引く 
                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff), (jYdiff + Ydiff), RGB(255, 255, 255), TESENS)
            Else
                ' The header row and column, and body cells on odd days, get a black border. Body
                ' cells on even days get a white border instead, so neighbouring days differ in
                ' border colour. The same choice is repeated after the symbol is drawn.
                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff), (jYdiff + Ydiff), RGB(0, 0, 0), TESENS)
            End If


            'テンプレート表頭並び枠（横）取得後
            If j > TenatblVICnt Then Exit Sub
            ' A negative iW or row number marks a cell with nothing to show. It is painted white
            ' (QBColor(15)) with a grey outline, and none of the slot, mask, text or badge steps
            ' below run for it.
            If iW < 0 Or iT < 0 Then '講師が入っていないところは
                Call FandS.PRFLMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - aida), (jYdiff + Ydiff - aida), QBColor(15))
                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - aida), (jYdiff + Ydiff - aida), QBColor(8), TESENS)

            Else '講師が入っているよう

                '表側、２行目以降
                '///////////////////////ここでデータをセットする

                tblHYOUKA.StatFLG = 0

                ' Select Case True runs the first Case whose condition holds, so at most one row
                ' kind is handled. The teacher, lesson and room cases need iW > 0, while the class
                ' case also accepts iW = 0. Each case reads the option code, reads the slot,
                ' resolves the JUGYO or Sentaku record, then computes pdd and stRENBP.
                Select Case True
                    Case iW > 0 And TenatblVI(TenarbV).crltV = 4 'テンプレート並び枠（縦）取得()  '講師


                        iT = TenatblVI(TenarbV).crltNumV

                        ' bretu first holds the entity's option code for this day and period. Only
                        ' codes 1, 9 and 57 lead on to the slot data. Any other code stays in
                        ' bretu and is turned into the cell symbol by the mapping further down.
                        bretu = 定義.Teach(iT).iOPT.iNM(Mobi1, Hnum)


                        ' Inside this test, intHOPT(1) > 0 marks a filled slot. Its value replaces
                        ' the option code in bretu and is kept in htBangou1 for the mask checks.
                        If bretu = 1 Or bretu = 9 Or bretu = 57 Then

                            '相手教科の時数をセットNUM,T,F,T_,S

                            If 定義.InTeach2(iT).DDHH(Mobi1, Hnum).intHOPT(1) > 0 Then

                                ' intNum(0) holds how many items share this slot, and a value of 2
                                ' or more is kept in ChkDouble for the count badge. Teacher and
                                ' lesson rows read it only when the slot is filled, while room and
                                ' class rows read it before that test.
                                If 定義.InTeach(iT).DDHH(Mobi1, Hnum).intNum(0) > 1 Then  '合わさっている時合わさっている科目数（２以上）
                                    ChkDouble = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intNum(0)
                                End If

                                'テンプレート時間割種別記号
                                htBangou1 = 定義.InTeach2(iT).DDHH(Mobi1, Hnum).intHOPT(1)

                                'シンボルをセットする
                                bretu = 定義.InTeach2(iT).DDHH(Mobi1, Hnum).intHOPT(1)

                                ' strTeian describes one slot: day, period, intJnum, intKnum, the
                                ' item number intNum, and intLEN 1 for a single period. intSJ is
                                ' set per branch below. The pdd, TeBlue and fstrSSName steps later
                                ' compare or pass intNum, intSJ and intJnum from it.
                                strTeian.intDDD = Mobi1
                                strTeian.intDHH = Hnum

                                strTeian.intJnum = 定義.InTeach2(iT).DDHH(Mobi1, Hnum).intJnum(1)
                                strTeian.intKnum = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intKnum(1)
                                ' sJJKnum is one of the three arguments, with ClsONumOfT and
                                ' htBangou1, of every MASK check. It is assigned only for filled
                                ' slots, so empty slots pass its initial 0.
                                sJJKnum = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intKnum(1) '処理分岐中の教科キー時間数
                                strTeian.intNum = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intNum(1)
                                strTeian.intLEN = 1 '1コマを取り出す

                                ' bretu now holds the slot code. Codes 10–13 and 20–23 name a
                                ' JUGYO item (iSJ = 1), and 30–33 and 40–43 name a Sentaku item
                                ' (iSJ = 2). Any other code matches neither Case, so iSJ, iCC,
                                ' iRR_Renamed, iLL and iTT are not set in this call and keep the
                                ' values they had on entry.
                                Select Case bretu
                                    Case 10 To 13, 20 To 23
                                        '相手が授業の時


                                        iSJ = 1
                                        iSS = 0
                                        ' For a JUGYO item the number comes from intNum(1). Its
                                        ' single CRLT record supplies the class, room, lesson and
                                        ' teacher read by the text lines and the final outline
                                        ' test.
                                        iJJ = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intNum(1) '授業№
                                        ClsONumOfT = iJJ '対象の授業
                                        iCC = 定義.JUGYO(iJJ).CRLT.intC
                                        iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                        iLL = 定義.JUGYO(iJJ).CRLT.intL
                                        iTT = 定義.JUGYO(iJJ).CRLT.intT
                                        strTeian.intSJ = iSJ
                                        ' fWatchJ receives strTeian with intSJ = 1 together with
                                        ' tblHYOUKA, whose StatFLG is what the evaluation outline
                                        ' tests later.
                                        tmpKmk = fWatchJ(strTeian, tblHYOUKA)

                                    Case 30 To 33, 40 To 43
                                        iSJ = 2
                                        iJJ = 0 '授業№
                                        iSS = 定義.InTeach(iT).DDHH(Mobi1, Hnum).intNum(1) '選択№
                                        ClsONumOfT = iSS '対象の選択
                                        ' Takes the first CRLT entry of the elective that has this
                                        ' teacher and a "○" at character intKnum(1) of jFlg.
                                        ' Example: jFlg "×○×" with intKnum(1) = 2 matches. If no
                                        ' entry matches, the last entry is used.
                                        For kCNT = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                            If iT = 定義.Sentaku(iSS).CRLT(kCNT).intT And Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InTeach(iT).DDHH(Mobi1, Hnum).intKnum(1), 1) = "○" Then
                                                Exit For
                                            End If
                                        Next kCNT
                                        If kCNT > 定義.Sentaku(iSS).intCRLTMAX Then '最大数を越えてしまう時
                                            kCNT = 定義.Sentaku(iSS).intCRLTMAX
                                        End If
                                        ' The chosen CRLT entry supplies class, room, lesson and
                                        ' teacher. kCNT keeps pointing at it, and the name and
                                        ' colour lines drawn later index the same entry through
                                        ' it.
                                        iCC = 定義.Sentaku(iSS).CRLT(kCNT).intC
                                        iRR_Renamed = 定義.Sentaku(iSS).CRLT(kCNT).intR
                                        iLL = 定義.Sentaku(iSS).CRLT(kCNT).intL
                                        iTT = 定義.Sentaku(iSS).CRLT(kCNT).intT

                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchS(strTeian, tblHYOUKA)

                                End Select

                                'テンプレート時間割種別記号
                                If TeDDS.sJJ = strTeian.intNum And TeDDS.sSJ = strTeian.intSJ Then
                                    ' pdd records how closely this slot matches the item held in
                                    ' TeDDS. It is 1 when number and kind (intNum, intSJ) match,
                                    ' and 2 when intJnum matches as well. It only matters while
                                    ' the drag or mouse icon is active, where any pdd > 0 gets a
                                    ' pink inner outline.
                                    pdd = 1
                                    If TeDDS.sjNUM = strTeian.intJnum Then
                                        pdd = 2
                                    End If
                                End If

                                ' stRENBP is the result of sItteModosiTZN for this item kind,
                                ' number, day and period. A positive value, together with
                                ' ItteModosi.gintItteView > 0, draws the blue inner outline later.
                                stRENBP = ItteModosi.sItteModosiTZN(iSJ, ClsONumOfT, 0, Mobi1, Hnum)
                            Else
                                ' A slot whose intHOPT(1) is 0 counts as empty. ClsONumOfT stays 0
                                ' for the mask checks, and strTeian keeps the default field values
                                ' of a fresh local structure.
                                Call siCRLTJSClear()
                                '時間割データが初期状態の時に描画するシンボル

                                ClsONumOfT = 0
                            End If
                        End If

                    ' Lesson rows mirror the teacher case. They read the InLesson and InLesson2
                    ' tables and match Sentaku entries by lesson number iL instead of by teacher.
                    Case iW > 0 And TenatblVI(TenarbV).crltV = 3 'テンプレート並び枠（縦）取得()   '科目

                        iL = TenatblVI(TenarbV).crltNumV
                        bretu = 定義.Lesson(iL).iOPT.iNM(Mobi1, Hnum)

                        If bretu = 1 Or bretu = 9 Or bretu = 57 Then

                            '相手教科の時数をセットNUM,T,F,T_,S
                            If 定義.InLesson2(iL).DDHH(Mobi1, Hnum).intHOPT(1) > 0 Then
                                If 定義.InLesson(iL).DDHH(Mobi1, Hnum).intNum(0) > 1 Then
                                    ChkDouble = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intNum(0)
                                End If

                                htBangou1 = 定義.InLesson2(iL).DDHH(Mobi1, Hnum).intHOPT(1)

                                bretu = 定義.InLesson2(iL).DDHH(Mobi1, Hnum).intHOPT(1)

                                'シンボルをセットする
                                strTeian.intDDD = Mobi1
                                strTeian.intDHH = Hnum
                                strTeian.intJnum = 定義.InLesson2(iL).DDHH(Mobi1, Hnum).intJnum(1)
                                strTeian.intKnum = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intKnum(1)
                                sJJKnum = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intKnum(1) '処理分岐中の教科キー時間数
                                strTeian.intNum = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intNum(1)
                                strTeian.intLEN = 1 '1コマを取り出す


                                Select Case bretu
                                    Case 10 To 13, 20 To 23


                                        '相手が授業の時
                                        iSJ = 1
                                        iSS = 0
                                        iJJ = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intNum(1) '授業№
                                        ClsONumOfT = iJJ '対象の授業
                                        iCC = 定義.JUGYO(iJJ).CRLT.intC
                                        iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                        iLL = 定義.JUGYO(iJJ).CRLT.intL
                                        iTT = 定義.JUGYO(iJJ).CRLT.intT
                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchJ(strTeian, tblHYOUKA)

                                    Case 30 To 33, 40 To 43


                                        iSJ = 2
                                        iJJ = 0 '授業№

                                        iSS = 定義.InLesson(iL).DDHH(Mobi1, Hnum).intNum(1) '選択№
                                        ClsONumOfT = iSS '対象の選択
                                        For kCNT = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                            ' Example: with intKnum(1) = 3, an entry qualifies
                                            ' when its intL equals iL and the third character of
                                            ' its jFlg is ○. The first such entry wins.
                                            If iL = 定義.Sentaku(iSS).CRLT(kCNT).intL And Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InLesson(iL).DDHH(Mobi1, Hnum).intKnum(1), 1) = "○" Then
                                                Exit For
                                            End If
                                        Next kCNT
                                        ' A loop that ends without Exit For leaves kCNT at
                                        ' intCRLTMAX + 1. Clamping it keeps the CRLT reads here,
                                        ' and the later colour and name lookups that reuse kCNT,
                                        ' on the last entry.
                                        If kCNT > 定義.Sentaku(iSS).intCRLTMAX Then '最大数を越えてしまう時
                                            kCNT = 定義.Sentaku(iSS).intCRLTMAX
                                        End If
                                        iCC = 定義.Sentaku(iSS).CRLT(kCNT).intC
                                        iRR_Renamed = 定義.Sentaku(iSS).CRLT(kCNT).intR
                                        iLL = 定義.Sentaku(iSS).CRLT(kCNT).intL
                                        iTT = 定義.Sentaku(iSS).CRLT(kCNT).intT

                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchS(strTeian, tblHYOUKA)

                                End Select

                                'テンプレート時間割種別記号
                                If TeDDS.sJJ = strTeian.intNum And TeDDS.sSJ = strTeian.intSJ Then
                                    pdd = 1
                                    If TeDDS.sjNUM = strTeian.intJnum Then
                                        pdd = 2
                                    End If
                                End If


                                stRENBP = ItteModosi.sItteModosiTZN(iSJ, ClsONumOfT, 0, Mobi1, Hnum) '科目番号
                            Else
                                Call siCRLTJSClear()
                                ClsONumOfT = 0
                            End If
                        Else
                            ' Only the lesson case resets iLL when the option code is not 1, 9 or
                            ' 57. The teacher, room and class cases leave it as it was on entry.
                            iLL = 0
                        End If


                    ' Room rows read slot index rmgNo, fixed at 1 here, in every DDHH array. They
                    ' take ChkDouble from intNum(0) before testing whether the slot is filled.
                    Case iW > 0 And TenatblVI(TenarbV).crltV = 2 'テンプレート並び枠（縦）取得()   '教室

                        iR = TenatblVI(TenarbV).crltNumV

                        rmgNo = 1
                        bretu = 定義.Room(iR).iOPT.iNM(Mobi1, Hnum)
                        If bretu = 1 Or bretu = 9 Or bretu = 57 Then

                            If 定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(0) > 1 Then 'は合わさっている時合わさっている科目数（２以上）
                                ChkDouble = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(0)
                            End If
                            If 定義.InRoom2(iR).DDHH(Mobi1, Hnum).intHOPT(rmgNo) > 0 Then

                                '相手教科の時数をセットNUM,T,F,T_,S

                                htBangou1 = 定義.InRoom2(iR).DDHH(Mobi1, Hnum).intHOPT(rmgNo)

                                'シンボルをセットする

                                bretu = 定義.InRoom2(iR).DDHH(Mobi1, Hnum).intHOPT(rmgNo)

                                strTeian.intDDD = Mobi1
                                strTeian.intDHH = Hnum
                                strTeian.intJnum = 定義.InRoom2(iR).DDHH(Mobi1, Hnum).intJnum(rmgNo)
                                strTeian.intKnum = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intKnum(rmgNo)
                                sJJKnum = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intKnum(rmgNo) '処理分岐中の教科キー時間数
                                strTeian.intNum = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(rmgNo)
                                strTeian.intLEN = 1 '1コマを取り出す

                                Select Case bretu
                                    Case 10 To 13, 20 To 23


                                        '相手が授業の時
                                        iSJ = 1
                                        iSS = 0
                                        iJJ = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(rmgNo) '授業№
                                        ClsONumOfT = iJJ '対象の授業
                                        iCC = 定義.JUGYO(iJJ).CRLT.intC
                                        iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                        iLL = 定義.JUGYO(iJJ).CRLT.intL
                                        iTT = 定義.JUGYO(iJJ).CRLT.intT
                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchJ(strTeian, tblHYOUKA)

                                    Case 30 To 33, 40 To 43


                                        iSJ = 2
                                        iJJ = 0 '授業№
                                        iSS = 定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(rmgNo) '選択№
                                        ClsONumOfT = iSS '対象の選択
                                        '選択科目を求める()

                                        intTryNum = rmgNo
                                        tmpcRCrR = 0 '相手が選択のときの選択番号(１と２が逆だったとき)

                                        ' tmpcRCrR counts how many of intNum(1..rmgNo) hold a
                                        ' number other than iSS, and intTryNum - tmpcRCrR > 1
                                        ' selects the swap (テレコ) check. With rmgNo = 1, intNum(1)
                                        ' is iSS itself, so the count is 0 and the difference is
                                        ' 1. The search then matches entries by room number iR and
                                        ' the ○ flag.
                                        For kCNT = 1 To rmgNo
                                            If Not (定義.InRoom(iR).DDHH(Mobi1, Hnum).intNum(kCNT) = iSS) Then
                                                tmpcRCrR = tmpcRCrR + 1
                                            End If
                                        Next kCNT

                                        For kCNT = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                            ' In the swap branch, an entry whose neighbouring
                                            ' intJnum matches and whose ○ flag is set lowers
                                            ' intTryNum. Once the difference drops to 1, later
                                            ' entries use the plain room test. Otherwise an entry
                                            ' is taken when its room equals iRR_Renamed and its
                                            ' flag is ○.
                                            If intTryNum - tmpcRCrR > 1 Then
                                                'テレコチェック
                                                If 定義.InRoom2(iRR_Renamed).DDHH(Mobi1, Hnum).intJnum(rmgNo) = 定義.InRoom2(iR).DDHH(Mobi1, Hnum).intJnum(rmgNo - 1) And _
                                                    Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InRoom(iR).DDHH(Mobi1, Hnum).intKnum(rmgNo), 1) = "○" Then
                                                    intTryNum = intTryNum - 1
                                                Else
                                                    If iRR_Renamed = 定義.Sentaku(iSS).CRLT(kCNT).intR And Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InRoom(iRR_Renamed).DDHH(Mobi1, Hnum).intKnum(rmgNo), 1) = "○" Then
                                                        Exit For
                                                    End If
                                                End If
                                            Else
                                                'テレコないとき
                                                If iR = 定義.Sentaku(iSS).CRLT(kCNT).intR And Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InRoom(iR).DDHH(Mobi1, Hnum).intKnum(rmgNo), 1) = "○" Then
                                                    Exit For
                                                End If
                                            End If

                                        Next kCNT
                                        ' As in the other Sentaku searches, a search with no match
                                        ' ends on the last CRLT entry, and kCNT stays there for
                                        ' the later name and colour lines.
                                        If kCNT > 定義.Sentaku(iSS).intCRLTMAX Then '最大数を越えてしまう時
                                            kCNT = 定義.Sentaku(iSS).intCRLTMAX
                                        End If
                                        iCC = 定義.Sentaku(iSS).CRLT(kCNT).intC
                                        iRR_Renamed = 定義.Sentaku(iSS).CRLT(kCNT).intR
                                        iLL = 定義.Sentaku(iSS).CRLT(kCNT).intL
                                        iTT = 定義.Sentaku(iSS).CRLT(kCNT).intT

                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchS(strTeian, tblHYOUKA)

                                End Select


                                'テンプレート時間割種別記号
                                If TeDDS.sJJ = strTeian.intNum And TeDDS.sSJ = strTeian.intSJ Then
                                    pdd = 1
                                    If TeDDS.sjNUM = strTeian.intJnum Then
                                        pdd = 2
                                    End If
                                End If
                                stRENBP = ItteModosi.sItteModosiTZN(iSJ, ClsONumOfT, 0, Mobi1, Hnum)

                            Else
                                Call siCRLTJSClear()
                                ClsONumOfT = 0
                            End If
                        End If


                    ' Class rows accept iW = 0 as well as iW > 0 and match Sentaku entries by
                    ' class number iC. Otherwise the steps are the same as in the teacher case.
                    Case iW >= 0 And TenatblVI(TenarbV).crltV = 1 'テンプレート並び枠（縦）取得()   '講座
                        iC = TenatblVI(TenarbV).crltNumV
                        bretu = 定義.Class_Renamed(iC).iOPT.iNM(Mobi1, Hnum)
                        If bretu = 1 Or bretu = 9 Or bretu = 57 Then


                            If 定義.InClass(iC).DDHH(Mobi1, Hnum).intNum(0) > 1 Then
                                ChkDouble = 定義.InClass(iC).DDHH(Mobi1, Hnum).intNum(0)
                            End If
                            If 定義.InClass2(iC).DDHH(Mobi1, Hnum).intHOPT(1) > 0 Then

                                '相手教科の時数をセットNUM,T,F,T_,S

                                htBangou1 = 定義.InClass2(iC).DDHH(Mobi1, Hnum).intHOPT(1)

                                'シンボルをセットする

                                bretu = 定義.InClass2(iC).DDHH(Mobi1, Hnum).intHOPT(1)

                                strTeian.intDDD = Mobi1
                                strTeian.intDHH = Hnum
                                strTeian.intJnum = 定義.InClass2(iC).DDHH(Mobi1, Hnum).intJnum(1)
                                strTeian.intKnum = 定義.InClass(iC).DDHH(Mobi1, Hnum).intKnum(1)
                                sJJKnum = 定義.InClass(iC).DDHH(Mobi1, Hnum).intKnum(1) '処理分岐中の教科キー時間数
                                strTeian.intNum = 定義.InClass(iC).DDHH(Mobi1, Hnum).intNum(1)
                                strTeian.intLEN = 1 '1コマを取り出す

                                Select Case bretu
                                    Case 10 To 13, 20 To 23


                                        '相手が授業の時
                                        iSJ = 1
                                        iSS = 0
                                        iJJ = 定義.InClass(iC).DDHH(Mobi1, Hnum).intNum(1) '授業№
                                        ClsONumOfT = iJJ '対象の授業
                                        iCC = 定義.JUGYO(iJJ).CRLT.intC
                                        iRR_Renamed = 定義.JUGYO(iJJ).CRLT.intR
                                        iLL = 定義.JUGYO(iJJ).CRLT.intL
                                        iTT = 定義.JUGYO(iJJ).CRLT.intT
                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchJ(strTeian, tblHYOUKA)

                                    Case 30 To 33, 40 To 43
                                        iSJ = 2
                                        iJJ = 0 '授業№
                                        iSS = 定義.InClass(iC).DDHH(Mobi1, Hnum).intNum(1) '選択№
                                        ClsONumOfT = iSS '対象の選択
                                        '選択科目を求める()
                                        For kCNT = 1 To 定義.Sentaku(iSS).intCRLTMAX
                                            If iC = 定義.Sentaku(iSS).CRLT(kCNT).intC And Mid(定義.Sentaku(iSS).CRLT(kCNT).jFlg, 定義.InClass(iC).DDHH(Mobi1, Hnum).intKnum(1), 1) = "○" Then
                                                Exit For
                                            End If
                                        Next kCNT
                                        If kCNT > 定義.Sentaku(iSS).intCRLTMAX Then '最大数を越えてしまう時
                                            kCNT = 定義.Sentaku(iSS).intCRLTMAX
                                        End If
                                        iCC = 定義.Sentaku(iSS).CRLT(kCNT).intC
                                        iRR_Renamed = 定義.Sentaku(iSS).CRLT(kCNT).intR
                                        iLL = 定義.Sentaku(iSS).CRLT(kCNT).intL
                                        iTT = 定義.Sentaku(iSS).CRLT(kCNT).intT

                                        strTeian.intSJ = iSJ
                                        tmpKmk = fWatchS(strTeian, tblHYOUKA)

                                End Select

                                'テンプレート時間割種別記号
                                If TeDDS.sJJ = strTeian.intNum And TeDDS.sSJ = strTeian.intSJ Then
                                    pdd = 1
                                    If TeDDS.sjNUM = strTeian.intJnum Then
                                        pdd = 2
                                    End If
                                End If

                                stRENBP = ItteModosi.sItteModosiTZN(iSJ, ClsONumOfT, 0, Mobi1, Hnum)
                            Else
                                Call siCRLTJSClear()
                                '時間割データが初期状態の時に描画するシンボル

                                ClsONumOfT = 0
                            End If
                        End If

                End Select

                ' Only body cells with iW > 0 get a symbol. The code in bretu is mapped to a ClsO
                ' index: 10 → 2, 11–13 → 58, 20 → 6, 21–23 → 62, 30 → 3, 31–33 → 59, 40 → 4, 41–43
                ' → 60, 90/91 → 41, 99 → 49. Codes 0–9, 24–29 and any unlisted code, such as 57,
                ' keep their value as the index.
                If iW > 0 And i > 0 And j > 0 Then

                    'オプション区分より、書き分ける
                    Select Case bretu
                        Case 0, 1, 2, 3
                            '通常
                        Case 4, 5, 6, 7, 8, 9
                        Case 10
                            bretu = 2
                        Case 11, 12, 13
                            bretu = 58
                        Case 20
                            bretu = 6
                        Case 21, 22, 23
                            bretu = 62
                        Case 24, 25, 26, 27, 28, 29
                        Case 30
                            bretu = 3
                        Case 31, 32, 33
                            bretu = 59
                        Case 40
                            bretu = 4
                        Case 41, 42, 43
                            bretu = 60
                        Case 90, 91
                            bretu = 41
                        Case 99
                            bretu = 49
                    End Select


                    '表(タテ)
                    If Hnum = 1 And Mobi1 > 1 Then
                        ' On period 1 of every day after the first, a black vertical line is drawn
                        ' 2 units left of the cell. This marks where one day's columns end and the
                        ' next day's begin.
                        Call FandS.POLNMaker(GRP, (iXdiff - 2), jYdiff, (iXdiff - 2), (jYdiff + Ydiff), RGB(0, 0, 0), TESENS)
                    End If


                    '>テンプレートシンボルを描画
                    Call FandS.PRcaMaker(定義.ClsO(bretu), GRP, iXdiff, jYdiff, (Xdiff + aida * 0.85), Ydiff)


                    ' gintMASK.iNM(0, 0) works as the on switch for the slot mask. When it is
                    ' non-zero and this day and period have a positive mask value, a red line
                    ' joins the top-left corner to the bottom-right corner, reaching aida past the
                    ' cell width.
                    If 定義.gintMASK.iNM(0, 0) <> 0 And 定義.gintMASK.iNM(Mobi1, Hnum) > 0 Then
                        Call FandS.POLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff + aida), (jYdiff + Ydiff), RGB(255, 0, 0), TESENS)
                    End If


                    ' The border is drawn again after the symbol, using the same
                    ' white-for-even-days rule, so it lies on top of whatever the symbol painted
                    ' at the cell edges.
                    If i > 0 And j > 0 And (Mobi1 Mod 2) = 0 Then 'tark% '2行目以降、偶数の時
                        '偶数時は白線を引く 
                        Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff), (jYdiff + Ydiff), RGB(255, 255, 255), TESENS)
                    Else
                        Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff), (jYdiff + Ydiff), RGB(0, 0, 0), TESENS)
                    End If

                    '先生方のMASK描画
                    If fTeachMASKCheck(ClsONumOfT, htBangou1, sJJKnum) Then
                        ' The teacher mask is a red line from top-right to bottom-left, which
                        ' forms an X with the slot mask line when both apply. fTeachMASKCheck
                        ' decides it from the item number, slot code and intKnum.
                        Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), jYdiff, iXdiff, (jYdiff + Ydiff), RGB(255, 0, 0), TESENS)

                    Else
                        ' Failing that check, a teacher row is still marked when teacher masking
                        ' is on and the teacher's optMASK is positive. The iT <= gintTeach guard
                        ' keeps Teach(iT) in bounds, and since iT holds the row number for every
                        ' kind, the crltV = 4 test limits this to teacher rows.
                        If iT <= 定義.gintTeach Then
                            If 定義.gintTeachMASK > 0 And 定義.Teach(iT).optMASK > 0 And TenatblVI(TenarbV).crltV = 4 Then
                                Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), jYdiff, iXdiff, (jYdiff + Ydiff), RGB(255, 0, 0), TESENS)
                            End If
                        End If

                    End If

                    'クラスのMASK描画
                    If fClassMASKCheck(ClsONumOfT, htBangou1, sJJKnum) Then
                        ' Class and lesson masks draw the same red horizontal line through the
                        ' middle of the cell, with the same coordinates and colour. Each follows
                        ' the same two-step rule as the teacher mask, with iC and iL guarded
                        ' against their counts.
                        Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), (jYdiff + Ydiff / 2), iXdiff, (jYdiff + Ydiff / 2), RGB(255, 0, 0), TESENS)

                    Else
                        If iC <= 定義.gintClass Then
                            If 定義.gintClassMASK > 0 And 定義.Class_Renamed(iC).optMASK > 0 And TenatblVI(TenarbV).crltV = 1 Then
                                Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), (jYdiff + Ydiff / 2), iXdiff, (jYdiff + Ydiff / 2), RGB(255, 0, 0), TESENS)
                            End If
                        End If

                    End If

                    '科目のMASK描画
                    If fLessonMASKCheck(ClsONumOfT, htBangou1, sJJKnum) Then
                        Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), (jYdiff + Ydiff / 2), iXdiff, (jYdiff + Ydiff / 2), RGB(255, 0, 0), TESENS)

                    Else
                        If iL <= 定義.gintLesson Then
                            If 定義.gintLessonMASK > 0 And 定義.Lesson(iL).optMASK > 0 And TenatblVI(TenarbV).crltV = 3 Then
                                Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), (jYdiff + Ydiff / 2), iXdiff, (jYdiff + Ydiff / 2), RGB(255, 0, 0), TESENS)
                            End If
                        End If

                    End If

                    'テンプレート下表示(再帰表示用)
                    If ItteModosi.gintItteView > 0 And stRENBP > 0 Then
                        ' A blue inner outline, inset by TESENS, marks slots for which
                        ' sItteModosiTZN returned a positive value while ItteModosi.gintItteView
                        ' is on.
                        Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(0, 0, 255), TESENS)

                    End If
                    ' With gintJOHOV = 0, tblHYOUKA.StatFLG sets the inner outline colour: 4–6
                    ' amber, 7–9 red. StatFLG was reset to 0 before the slot lookup and then
                    ' passed to fWatchJ or fWatchS. Cells where neither ran keep 0 and get no
                    ' outline.
                    If 定義.gintJOHOV = 0 Then '/////背景色描画_再配置（画面編集）////h22.1
                        Select Case tblHYOUKA.StatFLG
                            Case 4, 5, 6
                                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(240, 200, 0), TESENS)

                            Case 7, 8, 9
                                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(255, 10, 0), TESENS)
                        End Select
                    End If 'end 背景色描画_再配置（画面編集）

                    ' The drag and selection marks below are drawn only while Pic1DGI or
                    ' frmTenall2.Pic3DGI equals the drag icon PictIcnDrg or the mouse icon
                    ' PictIcnMou. Otherwise the cell keeps only the marks above.
                    If Pic1DGI.Equals(定義.PictIcnDrg) Or frmTenall2.Pic3DGI.Equals(定義.PictIcnDrg) Or _
                        Pic1DGI.Equals(定義.PictIcnMou) Or frmTenall2.Pic3DGI.Equals(定義.PictIcnMou) Then



                        ' Any pdd of 1 or 2 gets a pink inner outline, so matching by number and
                        ' kind alone is enough to highlight a cell here.
                        If pdd > 0 Then
                            Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(250, 100, 250), TESENS)
                        End If


                        ' A Sentaku item that is the one held in TeDDS (kind 2, same number, same
                        ' intJnum, number > 0) gets its plain black border drawn again, keeping
                        ' its frame colour unchanged.
                        If TeDDS.sSJ = 2 And iSS = TeDDS.sJJ And TeDDS.sjNUM = strTeian.intJnum And TeDDS.sJJ > 0 Then

                            'ＤＤ枠の表色も変えない
                            Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff), (jYdiff + Ydiff), RGB(0, 0, 0), TESENS)

                        End If


                        '講師変更移動B

                        If (TeDDS.sTT = iT And TenatblVI(TenarbV).crltV = 4) Or _
                            (TeDDS.sCC = iC And TenatblVI(TenarbV).crltV = 1) Or _
                            (TeDDS.sRR = iR And TenatblVI(TenarbV).crltV = 2) Or _
                            (TeDDS.sLL = iL And TenatblVI(TenarbV).crltV = 3) Then
                            ' Rows whose entity is the one in TeDDS for that row's kind get a
                            ' second symbol, taken from the TenaARI code for this day and period.
                            ' bretu is preset to the raw TenaARI value, so codes not listed below,
                            ' such as 1 or 50, are used unchanged as ClsO indices.
                            bretu = TenaARI.iNM(Mobi1, Hnum)


                            ' Mapping: 0 → 10, 10/11 → 33, 21 → 25, 25 → 6, 30–33 and 36–40 and 42
                            ' → 34, 35 → 35, 51–54 → 24, 62/63 → 5, 99 → 0. Codes 20, 22, 24 and
                            ' 27 depend on whether TeachTeNaMode is 2 or 5, and code 27 also on
                            ' gintOSIDASI being 0.
                            Select Case TenaARI.iNM(Mobi1, Hnum)
                                Case 0
                                    bretu = 10 '通常

                                Case 10, 11
                                    bretu = 33

                                Case 20, 22
                                    If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                                        bretu = 18
                                    Else
                                        bretu = 26
                                    End If

                                Case 21
                                    bretu = 25

                                Case 24 'まだ移動してきていない
                                    If TeachTeNaMode = 2 Or TeachTeNaMode = 5 Then
                                        bretu = 22
                                    Else
                                        ' Outside modes 2 and 5, code 24 is rewritten to 21 in
                                        ' TenaARI itself, so later redraws of this slot take the
                                        ' Case 21 path. This is the only write to TenaARI in
                                        ' Disp1.
                                        TenaARI.iNM(Mobi1, Hnum) = 21
                                        bretu = 25
                                    End If


                                Case 25
                                    bretu = 6

                                Case 27
                                    '出力有無フラグBの出力ONであるならば(=0)
                                    If (TeachTeNaMode = 2 Or TeachTeNaMode = 5) And 定義.gintOSIDASI = 0 Then
                                        bretu = 18
                                    Else
                                        bretu = 3
                                    End If


                                Case 30, 31, 32, 33
                                    bretu = 34

                                Case 35
                                    bretu = 35

                                Case 36 '先直変更(４行表示の再描画)
                                    bretu = 34

                                Case 37
                                    bretu = 34

                                Case 38
                                    bretu = 34

                                Case 39
                                    bretu = 34

                                Case 40
                                    bretu = 34

                                Case 42
                                    bretu = 34

                                Case 51
                                    bretu = 24

                                Case 52
                                    bretu = 24

                                Case 53
                                    bretu = 24

                                Case 54
                                    bretu = 24

                                Case 62, 63
                                    bretu = 5

                                Case 99
                                    bretu = 0

                            End Select

                            ' The slot equal to TeDDS.sDD/sHH gets no second symbol, only a black
                            ' inner outline, which covers the pink pdd outline drawn at the same
                            ' coordinates above.
                            If Not (Mobi1 = TeDDS.sDD And Hnum = TeDDS.sHH) Then 'tark% ＤＤ枠に何もシンボルを描画しないことで選択した状態を表す

                                ' The second symbol sits in the lower-right quarter. For example,
                                ' Xdiff 40, Ydiff 30 and aida 2 place it at (iXdiff + 21, jYdiff +
                                ' 15) with size 20 by 15. bretu is then zeroed and the pink
                                ' outline redrawn over the symbol's edge.
                                Call FandS.PRcaMaker(定義.ClsO(bretu), GRP, iXdiff + Xdiff / 2 + aida / 2, jYdiff + Ydiff / 2, (Xdiff + aida) / 2 - 1, Ydiff / 2)
                                bretu = 0

                                If pdd > 0 Then
                                    Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(250, 100, 250), TESENS)

                                End If
                            Else

                                Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(0, 0, 0), TESENS)

                            End If

                        End If

                    End If
                Else
                    iT = iT
                End If



                ' In the header row (j = 0), each cell gets the slot mask line, a period label at
                ' mid-height and a day label at the top. With gintOBIFLG > 0 the period label
                ' becomes the gintobiNum value and the day label the fixed text 帯.
                If j = 0 Then
                    If 定義.gintMASK.iNM(0, 0) <> 0 And 定義.gintMASK.iNM(Mobi1, Hnum) > 0 Then
                        Call FandS.POLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff + aida), (jYdiff + Ydiff), RGB(255, 0, 0), TESENS)
                    End If
                    ' The label x is two margins in from the left edge and y is mid-height; for
                    ' example, jYdiff 0 and Ydiff 30 give y = 15.
                    fx1 = iXdiff + aida * 2
                    fy1 = jYdiff + Ydiff / 2
                    Pic1.ForeColor = ColorTranslator.FromOle(0)
                    If prin.gintOBIFLG <= 0 Then
                        Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, 定義.gstrHour(Hnum))
                    Else
                        Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(Str(prin.gintobiNum(Mobi1, Hnum))))
                    End If

                    ' A day label is written on a period-1 column, on the first column (i = 1), or
                    ' when Mobi1 differs from IntDateOfGstrDay, which remembers the last day
                    ' labelled across calls. For example, columns for day 1 period 1, day 1 period
                    ' 2 and day 2 period 1, drawn left to right, get labels on the first and third
                    ' only.
                    If (Hnum = 1 OrElse i = 1) OrElse Mobi1 <> IntDateOfGstrDay Then
                        fx1 = iXdiff + aida * 2
                        fy1 = jYdiff + aida

                        If prin.gintOBIFLG <= 0 Then
                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, 定義.gstrDay(Mobi1))
                        Else
                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, "帯")
                        End If
                        IntDateOfGstrDay = Mobi1
                    End If
                Else
                    ' In the header column (i = 0), each cell shows the row entity's name. The
                    ' name uses the entity's own colour when that kind's colour flag is non-zero,
                    ' and black otherwise.
                    If i = 0 Then
                        If TenatblVI(TenarbV).crltV = 4 Then 'テンプレート並び枠（縦）取得()
                            iT = TenatblVI(TenarbV).crltNumV
                            ' Teacher header cells also carry the teacher mask diagonal, but here
                            ' only when optMASK is exactly 1, while body cells accept any positive
                            ' optMASK.
                            If 定義.gintTeachMASK > 0 And 定義.Teach(iT).optMASK = 1 Then '先生のMASK描画
                                Call FandS.POLNMaker(GRP, (iXdiff + Xdiff + aida), jYdiff, iXdiff, (jYdiff + Ydiff), RGB(255, 0, 0), TESENS)

                            End If
                            fx1 = iXdiff + aida
                            fy1 = jYdiff + aida

                            If 定義.gintTColorFlg = 0 Then
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(iT).lngColor)
                            End If

                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Teach(iT).strName))

                            ' When iLcnt > 0, a kind tag is added half a cell lower. iLcnt also
                            ' sets the text line height Ydiff / iLcnt used for the body lines and
                            ' the count badge.
                            If iLcnt > 0 Then
                                fx1 = iXdiff + aida
                                fy1 = jYdiff + aida + Ydiff / 2
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, "(先生)")

                            End If

                        ElseIf TenatblVI(TenarbV).crltV = 2 Then 'テンプレート並び枠（縦）取得()
                            fx1 = iXdiff + aida / 2
                            fy1 = jYdiff + aida
                            iR = TenatblVI(TenarbV).crltNumV

                            '再描画用追加 h22
                            If 定義.gintRColorFlg = 0 Then
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(iR).lngColor)
                            End If
                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Room(iR).strName))

                            If iLcnt > 0 Then
                                fx1 = iXdiff + aida
                                fy1 = jYdiff + aida + Ydiff / 2
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, "(教室)")
                            End If
                        ElseIf TenatblVI(TenarbV).crltV = 1 Then 'テンプレート並び枠（縦）取得()

                            iC = TenatblVI(TenarbV).crltNumV
                            fx1 = iXdiff + aida / 2
                            fy1 = jYdiff + aida
                            If 定義.gintCColorFlg = 0 Then
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(iC).lngColor)
                            End If
                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Class_Renamed(iC).strName))

                            If iLcnt > 0 Then
                                fx1 = iXdiff + aida
                                fy1 = jYdiff + aida + Ydiff / 2
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, "(ｸﾗｽ)")

                            End If

                        ElseIf TenatblVI(TenarbV).crltV = 3 Then 'テンプレート並び枠（縦）取得()  '科目
                            iL = TenatblVI(TenarbV).crltNumV
                            fx1 = iXdiff + aida / 2
                            fy1 = jYdiff + aida
                            If 定義.gintLColorFlg = 0 Then
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                            Else
                                Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(iL).lngColor)
                            End If
                            Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Lesson(iL).strName))

                            If iLcnt > 0 Then
                                fx1 = iXdiff + aida
                                fy1 = jYdiff + aida + Ydiff / 2
                                Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, "(科目)")
                            End If
                        End If
                    Else

                        'テンプレートの並び順の処理に従うよう変更
                        ldy = 0
                        ' Body cell text stacks up to four lines from the top, each enabled by a
                        ' Check1 box, in the order Check1(0), (1), (3), (2). ldy adds CInt(Ydiff /
                        ' iLcnt) after each line drawn. For example, Ydiff 60 and iLcnt 3 give
                        ' offsets 0, 20 and 40, and an unticked box leaves no gap.
                        If TenatblVI(TenarbV).crltV = 4 Then ''''先生系

                            '再描画用追加 h22

                            If Check1(0).CheckState = System.Windows.Forms.CheckState.Checked Then
                                ' On teacher rows the first line names the class iCC, because the
                                ' teacher is already the row. The branch for other rows starts
                                ' with the teacher iTT instead.
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2


                                If 定義.gintCColorFlg = 0 Then
                                    Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(iCC).lngColor)
                                End If
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Class_Renamed(iCC).strName))
                                ldy = CInt(Ydiff / iLcnt)

                            End If

                            If Check1(1).CheckState = System.Windows.Forms.CheckState.Checked Then
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2 + ldy
                                If iSJ = 2 Then

                                    If 定義.gintSColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)

                                    End If
                                    ' Sentaku items take their text from fstrSSName. Teacher rows
                                    ' pass iTT as the third argument, while other rows pass iCC as
                                    ' the fourth. JUGYO items show the lesson name for iLL
                                    ' instead.
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, fstrSSName(iSS, strTeian.intJnum, iTT, 0, 0))
                                Else
                                    If 定義.gintLColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(iLL).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Lesson(iLL).strName))
                                End If
                                ldy = CInt(ldy + Ydiff / iLcnt)

                            End If

                            If Check1(3).CheckState = System.Windows.Forms.CheckState.Checked Then
                                If TenatblVI(TenarbV).crltV <> 2 Then '再描画（教室）

                                    fx1 = iXdiff + aida / 2
                                    fy1 = jYdiff + aida / 2 + ldy
                                    If 定義.gintRColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(iRR_Renamed).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Room(iRR_Renamed).strName))
                                    ldy = CInt(ldy + Ydiff / iLcnt)

                                Else '再描画用 再描画（クラス）

                                    fx1 = iXdiff + aida / 2
                                    fy1 = jYdiff + aida / 2 + ldy

                                    If 定義.gintCColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(iCC).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Class_Renamed(iCC).strName))
                                    ldy = CInt(ldy + Ydiff / iLcnt)

                                End If
                            End If
                            Pic1.ForeColor = ColorTranslator.FromOle(0)
                            If Check1(2).CheckState = System.Windows.Forms.CheckState.Checked Then
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2 + ldy
                                If iSJ = 2 Then
                                    ' The item line's colour follows gintJColorFlg: 0 black, 1
                                    ' class, 2 room, 3 lesson, 4 teacher, and any other value the
                                    ' item's own colour. For Sentaku items the CRLT index is the
                                    ' kCNT left by the search in this call.
                                    Select Case 定義.gintJColorFlg
                                        Case 0
                                            Pic1.ForeColor = ColorTranslator.FromOle(0)

                                        Case 1
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(iSS).CRLT(kCNT).intC).lngColor)
                                        Case 2
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(定義.Sentaku(iSS).CRLT(kCNT).intR).lngColor)
                                        Case 3
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(定義.Sentaku(iSS).CRLT(kCNT).intL).lngColor)
                                        Case 4
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(定義.Sentaku(iSS).CRLT(kCNT).intT).lngColor)
                                        Case Else

                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                                    End Select

                                    ' JName is indexed by the matched CRLT entry kCNT rather than
                                    ' by a single elective name.
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Sentaku(iSS).JName(kCNT)))
                                Else


                                    Select Case 定義.gintJColorFlg
                                        Case 0
                                            Pic1.ForeColor = ColorTranslator.FromOle(0)
                                        Case 1
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(定義.JUGYO(iJJ).CRLT.intC).lngColor)
                                        Case 2
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(定義.JUGYO(iJJ).CRLT.intR).lngColor)
                                        Case 3
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(定義.JUGYO(iJJ).CRLT.intL).lngColor)
                                        Case 4
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(定義.JUGYO(iJJ).CRLT.intT).lngColor)
                                        Case Else

                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.JUGYO(iJJ).lngColor)
                                    End Select

                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.JUGYO(iJJ).strName))

                                End If

                                ldy = CInt(ldy + Ydiff / iLcnt)

                            End If


                        Else

                            'テンプレートの並び順の処理に従うよう変更
                            '再描画用追加 h22 再描画のときここを修正する
                            ldy = 0

                            If Check1(0).CheckState = System.Windows.Forms.CheckState.Checked Then



                                '再描画(先生)
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2

                                If 定義.gintTColorFlg = 0 Then
                                    Pic1.ForeColor = ColorTranslator.FromOle(0)
                                Else
                                    Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(iTT).lngColor)
                                End If
                                ' On rows other than teachers the first line is the teacher iTT,
                                ' coloured by Teach(iTT).lngColor when gintTColorFlg is non-zero.
                                Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Teach(iTT).strName))
                                ldy = CInt(Ydiff / iLcnt)

                            End If

                            If Check1(1).CheckState = System.Windows.Forms.CheckState.Checked Then
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2 + ldy
                                If iSJ = 2 Then

                                    If 定義.gintSColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, fstrSSName(iSS, strTeian.intJnum, 0, iCC, 0))
                                Else
                                    If 定義.gintLColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(iLL).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Lesson(iLL).strName))
                                End If
                                ldy = CInt(ldy + Ydiff / iLcnt)

                            End If

                            If Check1(3).CheckState = System.Windows.Forms.CheckState.Checked Then
                                ' On room rows the third line shows the class iCC, because the
                                ' room is already the row. Teacher, class and lesson rows show the
                                ' room iRR_Renamed here.
                                If TenatblVI(TenarbV).crltV <> 2 Then '再描画（教室）

                                    fx1 = iXdiff + aida / 2
                                    fy1 = jYdiff + aida / 2 + ldy
                                    If 定義.gintRColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(iRR_Renamed).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Room(iRR_Renamed).strName))
                                    ldy = CInt(ldy + Ydiff / iLcnt)

                                Else '再描画用 再描画（クラス）

                                    fx1 = iXdiff + aida / 2
                                    fy1 = jYdiff + aida / 2 + ldy
                                    If 定義.gintCColorFlg = 0 Then
                                        Pic1.ForeColor = ColorTranslator.FromOle(0)
                                    Else
                                        Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(iCC).lngColor)
                                    End If
                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Class_Renamed(iCC).strName))
                                    ldy = CInt(ldy + Ydiff / iLcnt)

                                End If
                            End If
                            '再描画用追加まで
                            If Check1(2).CheckState = System.Windows.Forms.CheckState.Checked Then
                                fx1 = iXdiff + aida / 2
                                fy1 = jYdiff + aida / 2 + ldy
                                ' This uses the same colour rule and the same dependency on kCNT
                                ' as the item line in the teacher-row branch.
                                If iSJ = 2 Then
                                    Select Case 定義.gintJColorFlg
                                        Case 0
                                            Pic1.ForeColor = ColorTranslator.FromOle(0)
                                        Case 1
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(定義.Sentaku(iSS).CRLT(kCNT).intC).lngColor)
                                        Case 2
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(定義.Sentaku(iSS).CRLT(kCNT).intR).lngColor)
                                        Case 3
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(定義.Sentaku(iSS).CRLT(kCNT).intL).lngColor)
                                        Case 4
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(定義.Sentaku(iSS).CRLT(kCNT).intT).lngColor)
                                        Case Else

                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Sentaku(iSS).lngColor)
                                    End Select

                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.Sentaku(iSS).JName(kCNT)))
                                Else

                                    Select Case 定義.gintJColorFlg
                                        Case 0
                                            Pic1.ForeColor = ColorTranslator.FromOle(0)
                                        Case 1
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Class_Renamed(定義.JUGYO(iJJ).CRLT.intC).lngColor)
                                        Case 2
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Room(定義.JUGYO(iJJ).CRLT.intR).lngColor)
                                        Case 3
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Lesson(定義.JUGYO(iJJ).CRLT.intL).lngColor)
                                        Case 4
                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.Teach(定義.JUGYO(iJJ).CRLT.intT).lngColor)
                                        Case Else

                                            Pic1.ForeColor = ColorTranslator.FromOle(定義.JUGYO(iJJ).lngColor)
                                    End Select

                                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Trim(定義.JUGYO(iJJ).strName))
                                End If
                                ldy = CInt(ldy + Ydiff / iLcnt)

                            End If
                        End If

                    End If


                End If
                If i > 0 And j > 0 Then
                    ' A black inner outline marks items that have a class but no teacher or no
                    ' room. For example, iCC 5 with iTT 0 triggers it.
                    If (iTT = 0 And iCC <> 0) Or (iRR_Renamed = 0 And iCC <> 0) Then
                        Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(0, 0, 0), TESENS) 'tark%
                    End If
                End If

                '同時●表示
                If ChkDouble > 1 And 定義.gintOPTDBLV = 1 Then
                    ' The count badge appears when two or more items share the slot and
                    ' gintOPTDBLV is 1. It draws a black strip at the right edge and another along
                    ' the bottom edge, then writes the count near the top-right corner.
                    Call FandS.PRFLMaker(GRP, (iXdiff + Xdiff - aida * 2), jYdiff, (iXdiff + Xdiff + aida), (jYdiff + Ydiff), RGB(0, 0, 0))
                    Call FandS.PRFLMaker(GRP, iXdiff, (jYdiff + Ydiff - aida * 2), (iXdiff + Xdiff - aida), (jYdiff + Ydiff), RGB(0, 0, 0))
                    ' Str puts a leading space before non-negative numbers, so a count of 3
                    ' becomes " 3". Counts above 9 are written as *.
                    Gstr = Str(CDbl(Trim(ChkDouble))) '再
                    If ChkDouble > 9 Then '再

                        Gstr = "*"

                    End If
                    ' The text x backs off one text line height from the right edge. For example,
                    ' Xdiff 40, aida 2, Ydiff 30 and iLcnt 3 give iXdiff + 31. The y position is
                    ' half a margin below the cell top.
                    fx1 = iXdiff + Xdiff + aida / 2 - Ydiff / iLcnt '再
                    fy1 = aida / 2 + jYdiff '再


                    Pic1.ForeColor = ColorTranslator.FromOle(0)

                    Call FandS.PSTRMaker(fx1, fy1, Pic1.Font, Pic1.ForeColor, GRP, Gstr) '再

                End If

                ' A blue inner outline marks cells of the item held in TeBlue, where number, kind
                ' and intJnum must all match strTeian and the number must be non-zero. Empty slots
                ' keep strTeian.intNum at 0, so they never match.
                If TeBlue.sJJ = strTeian.intNum And TeBlue.sSJ = strTeian.intSJ And TeBlue.sJJ <> 0 And TeBlue.sjNUM = strTeian.intJnum Then
                    Call FandS.PRLNMaker(GRP, iXdiff, jYdiff, (iXdiff + Xdiff - TESENS), (jYdiff + Ydiff - TESENS), RGB(0, 0, 255), TESENS) 'tark%
                End If

            End If
        End If

    End Sub

#End Region

End Class
