' Holds helpers over the shared timetable arrays in 定義. Some edit those arrays: one splits the
' slots of a lesson record for one class number into a new record, and another moves homeroom-type
' lessons to a new homeroom teacher in both plain records (JUGYO) and groups (Sentaku). funSComp
' orders two groups by the sorted distinct teachers, lessons, classes or rooms they contain. The
' rest read user settings from an ini file or build one-line descriptions of a class, room or
' teacher. The counters such as gintJyugyo, gintClass and gintTeach bound every loop and index
' check, so they must match the arrays before any call.
Option Strict Off
Option Explicit On

Partial Module MainAndSub
    '==================================================
    '１年クラス分割動作処理
    '   Arg1      in/out      ｸﾗｽ
    '   Arg2      int         科目
    '==================================================
    Function fJSplit2(ByRef JJ As Integer, ByRef KN As Integer) As Integer
        ' Moves every slot of record JJ whose intKnum equals KN into a newly appended record, then
        ' compacts and renumbers what stays in JJ. On success it returns 0 and overwrites JJ with
        ' the new record's index and KN with 1. It returns 1 and changes nothing when every slot
        ' matches, which includes a record with numMAX = 0.
        Dim i As Integer
        Dim kj, j As Integer
        Dim jc, kc As Integer
        Dim tj, tk As Integer

        ' kj is the number of matching slots, and it is also the distance the remaining slots are
        ' shifted down later.
        kj = 0
        tj = 定義.JUGYO(JJ).JYU.numMAX
        For j = 1 To tj
            If (KN = 定義.JUGYO(JJ).JYU.intKnum(j)) Then
                kj = kj + 1
            End If
        Next j
        ' Moving every slot would leave JJ empty, so this case stops before anything is allocated.
        If (kj = 定義.JUGYO(JJ).JYU.numMAX) Then
            fJSplit2 = 1
            GoTo fJSplit2
        End If
        定義.gintJyugyo = 定義.gintJyugyo + 1
        ' The array keeps one initialized spare entry past the last record, and the clone of JJ
        ' goes into the new last record.
        ReDim Preserve 定義.JUGYO(定義.gintJyugyo + 1)
        定義.JUGYO(定義.gintJyugyo + 1).Initialize()
        定義.JUGYO(定義.gintJyugyo) = 定義.tJYUGYOClones(定義.JUGYO(JJ))
        sItteJ(定義.gintJyugyo)             '１年クラスを全部選択
        定義.JUGYO(定義.gintJyugyo).JYU.numMAX = 0

        tk = 定義.JUGYO(JJ).JYU.numMAX
        ' The new record's entry i is cleared before it may be refilled. Appends land at an index
        ' no higher than i, so clears in later passes never erase them.
        For i = 1 To tk
            定義.JUGYO(定義.gintJyugyo).JYU.intDnum(i) = 0
            定義.JUGYO(定義.gintJyugyo).JYU.intHnum(i) = 0
            定義.JUGYO(定義.gintJyugyo).JYU.intJnum(i) = 0
            定義.JUGYO(定義.gintJyugyo).JYU.intKnum(i) = 0
            定義.JUGYO(定義.gintJyugyo).JYU.intHOPT(i) = 0

            ' A matching slot keeps its day and hour, gets option 10, and takes the next sequence
            ' number as both its Jnum and its Knum.
            If (KN = 定義.JUGYO(JJ).JYU.intKnum(i)) Then
                定義.JUGYO(定義.gintJyugyo).JYU.numMAX = 定義.JUGYO(定義.gintJyugyo).JYU.numMAX + 1
                定義.JUGYO(定義.gintJyugyo).JYU.intDnum(定義.JUGYO(定義.gintJyugyo).JYU.numMAX) = 定義.JUGYO(JJ).JYU.intDnum(i)
                定義.JUGYO(定義.gintJyugyo).JYU.intHnum(定義.JUGYO(定義.gintJyugyo).JYU.numMAX) = 定義.JUGYO(JJ).JYU.intHnum(i)
                定義.JUGYO(定義.gintJyugyo).JYU.intHOPT(定義.JUGYO(定義.gintJyugyo).JYU.numMAX) = 2 * 5            '１クラス分分割
                定義.JUGYO(定義.gintJyugyo).JYU.intJnum(定義.JUGYO(定義.gintJyugyo).JYU.numMAX) = 定義.JUGYO(定義.gintJyugyo).JYU.numMAX
                定義.JUGYO(定義.gintJyugyo).JYU.intKnum(定義.JUGYO(定義.gintJyugyo).JYU.numMAX) = 定義.JUGYO(定義.gintJyugyo).JYU.numMAX
            End If
            ' Slot i takes the day, hour, option and Jnum of slot i+kj. With Knum 1,1,2,2,3 and KN
            ' = 2, slot 3 takes slot 5's fields and numMAX drops from 5 to 3. Sources past 2^5 =
            ' 32 are cleared instead of read.
            If (KN <= 定義.JUGYO(JJ).JYU.intKnum(i)) Then
                If (i + kj <= 2 ^ 5) Then
                    定義.JUGYO(JJ).JYU.intDnum(i) = 定義.JUGYO(JJ).JYU.intDnum(i + kj)
                    定義.JUGYO(JJ).JYU.intHnum(i) = 定義.JUGYO(JJ).JYU.intHnum(i + kj)
                    定義.JUGYO(JJ).JYU.intHOPT(i) = 定義.JUGYO(JJ).JYU.intHOPT(i + kj)
                    定義.JUGYO(JJ).JYU.intJnum(i) = 定義.JUGYO(JJ).JYU.intJnum(i + kj)
                Else
                    定義.JUGYO(JJ).JYU.intDnum(i) = 0
                    定義.JUGYO(JJ).JYU.intHnum(i) = 0
                    定義.JUGYO(JJ).JYU.intHOPT(i) = 0
                    定義.JUGYO(JJ).JYU.intJnum(i) = 0
                    定義.JUGYO(JJ).JYU.intKnum(i) = 0
                End If
            End If
        Next i
        定義.JUGYO(JJ).JYU.numMAX = 定義.JUGYO(JJ).JYU.numMAX - kj

        ' Options are handled in two groups, 10 to 13 and 20 to 23, and kc is the base of the
        ' first group.
        jc = 10
        kc = 10
        定義.JUGYO(JJ).JYU.intJnum(0) = 0
        tk = 定義.JUGYO(JJ).JYU.numMAX
        ' Because intJnum(0) is 0, each slot starts one higher than the slot before it, and the
        ' check below can pull it back to join a run.
        For i = 1 To tk
            定義.JUGYO(JJ).JYU.intJnum(i) = 定義.JUGYO(JJ).JYU.intJnum(i - 1) + 1
            ' Each option is first reset to its group's base, 10 or 20, and any value outside both
            ' groups becomes 10.
            Select Case 定義.JUGYO(JJ).JYU.intHOPT(i)
                Case kc To kc + 3
                    定義.JUGYO(JJ).JYU.intHOPT(i) = 2 * 5
                Case kc * 2 To kc * 2 + 3
                    定義.JUGYO(JJ).JYU.intHOPT(i) = 4 * 5
                Case Else
                    定義.JUGYO(JJ).JYU.intHOPT(i) = 2 * 5
            End Select
            If (i > 1) Then
                ' A slot on the same day and the next hour joins the previous slot's run. The
                ' previous slot becomes 1 (start), or 2 (middle) if it was 3, and the current slot
                ' becomes 3 (end). Three back-to-back hours at 10 give 11, 12, 13, all sharing one
                ' Jnum.
                If (定義.JUGYO(JJ).JYU.intDnum(i - 1) = 定義.JUGYO(JJ).JYU.intDnum(i) And 定義.JUGYO(JJ).JYU.intHnum(i - 1) = 定義.JUGYO(JJ).JYU.intHnum(i) - 1) Then
                    定義.JUGYO(JJ).JYU.intJnum(i) = 定義.JUGYO(JJ).JYU.intJnum(i - 1)
                    If (定義.JUGYO(JJ).JYU.intHOPT(i) > kc * 2 - 1) Then
                        If (定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc * 2 + 3) Then
                            定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc * 2 + 2
                        Else
                            定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc * 2 + 1
                        End If
                        定義.JUGYO(JJ).JYU.intHOPT(i) = kc * 2 + 3
                    Else
                        If (定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc + 3) Then
                            定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc + 2
                        Else
                            定義.JUGYO(JJ).JYU.intHOPT(i - 1) = kc + 1
                        End If
                        定義.JUGYO(JJ).JYU.intHOPT(i) = kc + 3
                    End If
                End If
            End If
        Next i
        ' Passes the new record back through the ByRef arguments.
        JJ = 定義.gintJyugyo
        KN = 1
        fJSplit2 = 0
fJSplit2:
    End Function
    '==================================================
    '   クラス担任変更時に学活などの担当教師を付け替える
    '   ARG1        in/out      教師
    '   ARG2        in/out      ｸﾗｽ
    '   ARG3        in/out      新ｸﾗｽ
    '==================================================
    Sub sSJTanninCHG(ByRef TT As Integer, ByRef CC As Short, ByRef NewCC As Short)
        ' For class CC, the teacher TT is removed (set to 0) from homeroom-type lessons, meaning
        ' lessons whose trimmed name is in the fixed list. Lessons of the same kind in class NewCC
        ' that have another teacher are handed to TT through TENAOSI, using field code 4, which
        ' the code labels CRLT.
        Dim i, j, k As Short
        Dim jtable1, jtable2 As String
        Dim JS, JC As Integer

        Call sItteJ(0)
        Call sItteS(0)
        ' The upper bound is read once, so records added during the loop are not visited. k is
        ' reused later as the inner loop counter.
        k = 定義.gintJyugyo

        For j = 1 To k
            If 定義.JUGYO(j).CRLT.intC = CC And 定義.JUGYO(j).CRLT.intT = TT Then
                jtable1 = Trim(定義.Lesson(定義.JUGYO(j).CRLT.intL).strName)
                Select Case jtable1
                    ' Names must match exactly. The same list appears four times, so a name added
                    ' to one list has to be added to all four.
                    Case "ＬＨＲ", "LHR", "学活", "学級活動", "がっかつ", "どうとく", "道徳", "総合", "総合的学習", "課題研究"
                        定義.JUGYO(j).CRLT.intT = 0
                End Select
            End If
            If 定義.JUGYO(j).CRLT.intC = NewCC And 定義.JUGYO(j).CRLT.intT <> TT Then
                jtable2 = Trim(定義.Lesson(定義.JUGYO(j).CRLT.intL).strName)
                Select Case jtable2
                    Case "ＬＨＲ", "LHR", "学活", "学級活動", "がっかつ", "どうとく", "道徳", "総合", "総合的学習", "課題研究"
                        JS = j
                        JC = 4      'CRLT
                        ' JS passes j by reference, and the loop resumes from whatever index
                        ' sJchange leaves in it.
                        Call TENAOSI.sJchange(JS, JC, 定義.JUGYO(j).CRLT.intT, TT)
                        j = JS
                End Select
            End If
        Next j
        For i = 1 To 定義.gintSJyugyo
            For k = 1 To 定義.Sentaku(i).intCRLTMAX
                If 定義.Sentaku(i).CRLT(k).intC = CC And 定義.Sentaku(i).CRLT(k).intT = TT Then
                    jtable1 = Trim(定義.Lesson(定義.Sentaku(i).CRLT(k).intL).strName)
                    Select Case jtable1
                        Case "ＬＨＲ", "LHR", "学活", "学級活動", "がっかつ", "どうとく", "道徳", "総合", "総合的学習", "課題研究"
                            定義.Sentaku(i).CRLT(k).intT = 0
                    End Select
                End If
                If 定義.Sentaku(i).CRLT(k).intC = NewCC And 定義.Sentaku(i).CRLT(k).intT <> TT Then
                    jtable2 = Trim(定義.Lesson(定義.Sentaku(i).CRLT(k).intL).strName)
                    Select Case jtable2
                        Case "ＬＨＲ", "LHR", "学活", "学級活動", "がっかつ", "どうとく", "道徳", "総合", "総合的学習", "課題研究"
                            ' The group index and the CRLT entry k are passed straight to
                            ' sSchange.
                            Call TENAOSI.sSchange(i, 4, 定義.Sentaku(i).CRLT(k).intT, TT, k) 'CRLT
                    End Select
                End If

            Next k
        Next i
    End Sub
    '=========================================================================================
    '   機能      ：２グループの順序を比べる
    '   戻り値    ：0=s1が先または同じ  1=s1が後
    '   備考      ：SFlg=1 教師
    '               SFlg=2 科目
    '               SFlg=3 ｸﾗｽ
    '               SFlg=4 教室
    '=========================================================================================
    Function funSComp(ByRef s1 As 定義.tblGOUDO, ByRef s2 As 定義.tblGOUDO, ByRef SFlg As Integer) As Integer
        ' Returns 1 when s1 sorts after s2 and 0 otherwise. Each group's values of the field
        ' chosen by SFlg are first gathered into an ascending list with duplicates removed (d for
        ' s1, e for s2), and the two lists are then compared element by element.
        Dim m As Integer
        Dim d(40) As Integer
        Dim e(40) As Integer
        Dim t As Integer
        Dim wd As Integer
        Dim j, k As Integer


        ' t is one more than the number of values kept so far, and d(1) to d(t-1) stay sorted. For
        ' the values 5,3,5,7 the list becomes 3,5,7.
        t = 1
        ' d(0) holds the CRLT count, which later bounds the comparison.
        d(0) = s1.intCRLTMAX
        For j = 1 To s1.intCRLTMAX
            Select Case SFlg
                Case 1
                    wd = s1.CRLT(j).intT
                Case 2
                    wd = s1.CRLT(j).intL
                Case 3
                    wd = s1.CRLT(j).intC
                Case 4
                    wd = s1.CRLT(j).intR
            End Select
            If (t > 1) Then
                For k = 1 To t - 1
                    ' A repeated value is zeroed so that t does not advance.
                    If (d(k) = wd) Then    'かぶちゃった
                        wd = 0
                        Exit For
                    End If
                    If (d(k) > wd) Then
                        For m = t - 1 To k Step -1
                            d(m + 1) = d(m)
                        Next m
                        d(k) = wd
                        Exit For
                    End If
                    ' A value larger than every kept one is appended at the end.
                    If k = t - 1 And wd > d(k) Then
                        d(k + 1) = wd
                    End If
                Next k
                If (wd) Then
                    t = t + 1
                End If
            Else
                d(1) = wd
                t = t + 1
            End If
        Next j
        t = 1
        e(0) = s2.intCRLTMAX
        For j = 1 To s2.intCRLTMAX
            Select Case SFlg
                Case 1
                    wd = s2.CRLT(j).intT
                Case 2
                    wd = s2.CRLT(j).intL
                Case 3
                    wd = s2.CRLT(j).intC
                Case 4
                    wd = s2.CRLT(j).intR
            End Select
            If (t > 1) Then
                For k = 1 To t - 1
                    If (e(k) = wd) Then    'かぶちゃった
                        wd = 0
                        Exit For
                    End If
                    If (e(k) > wd) Then
                        For m = t - 1 To k Step -1
                            e(m + 1) = e(m)
                        Next m
                        e(k) = wd
                        Exit For
                    End If
                    If k = t - 1 And wd > e(k) Then
                        e(k + 1) = wd
                    End If
                Next k
                If (wd) Then
                    t = t + 1
                End If
            Else
                e(1) = wd
                t = t + 1
            End If
        Next j
        m = 0

        ' There are never more distinct values than CRLT entries, so position t lies past the
        ' shorter list. The zero-filled local array reads 0 there, which ends the comparison.
        If (d(0) > e(0)) Then
            t = e(0) + 1
        Else
            t = d(0) + 1
        End If
        ' For s1 {3,5} against s2 {3,7}, position 1 ties and 5 < 7 gives 0. A list that is a
        ' prefix of the other sorts first.
        For k = 1 To t
            If (d(k) > 0) Then
                If (e(k) > 0) Then
                    If (d(k) > e(k)) Then
                        m = 1
                        Exit For
                    End If
                    If (d(k) < e(k)) Then
                        Exit For
                    End If
                Else
                    m = 1
                    Exit For
                End If
            Else
                ' When both lists end together with equal values, s1 comes after only when its
                ' intNum is larger.
                If (e(k) = 0) Then
                    If (s2.intNum < s1.intNum) Then m = 1
                End If
                Exit For
            End If
        Next k

        funSComp = m
    End Function
    '--------------------------------------------------------
    '   ユーザー情報と最終日付をiniファイルから読む
    '--------------------------------------------------------
    Private Sub getupDate(ByRef LastDAY As Date)
        Dim FF As Integer
        Dim fn As String
        Dim s As String
        Dim r() As String

        fn = "ai2019pro.ini"
        ' This default holds when the file cannot be opened.
        LastDAY = CDate("2003/4/3")
        ' A failure to open or read the file jumps to L1, which only clears the error.
        On Error GoTo L1

        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fn)
        Dim ss As String
        s = sr.ReadToEnd()
        ' Linefeeds are dropped and the text is split on carriage returns, so CRLF and CR files
        ' both work, but an LF-only file becomes a single line.
        ss = s.Replace(vbLf, "")
        s = ss
        sr.Close()

        r = s.Split(vbCr)
        On Error GoTo L0
        ' At least five lines are needed. With fewer, every global keeps its earlier value.
        If (UBound(r) > 3) Then
            gstrUserCName = r(0)
            gstrUserName = r(1)
            gstrUserID = r(2)
            ' TryParse writes Date.MinValue to LastDAY when the text is not a date, which replaces
            ' the default.
            Call Date.TryParse(r(3), LastDAY)
            gstrLastFile = r(4)
        End If
        Exit Sub
' Errors raised after the split come here and resume at L1.
L0:
        FileClose(FF)
        Resume L1
L1:
        Err.Clear()
    End Sub
    '--------------------------------------------------------
    '   クラスの担任先生を返す
    '   "ｸﾗｽ:1-1、担任:なし"
    '--------------------------------------------------------
    Public Function fstrCCOpt(ByRef CC As Integer)
        ' Returns "" when CC is outside 1 to gintClass. Otherwise it returns "ｸﾗｽ:name、担任
        ' teacher", or "、担任設定なし" in place of the teacher when strZoku3 is empty.
        Dim s2 As String

        fstrCCOpt = ""
        If CC <= 0 Or CC > 定義.gintClass Then
            Exit Function
        End If
        s2 = ""
        If (Not 定義.Class_Renamed(CC).strZoku3 = "") Then
            s2 = "担任 " & Trim(定義.Class_Renamed(CC).strZoku3)
        End If
        If s2 = "" Then
            fstrCCOpt = "ｸﾗｽ:" & Trim(定義.Class_Renamed(CC).strName) & "、担任設定なし"
        Else
            fstrCCOpt = "ｸﾗｽ:" & Trim(定義.Class_Renamed(CC).strName) & "、" & s2
        End If

    End Function
    '--------------------------------------------------------
    '   教室情報
    '   "教室:美術第一、同時1"
    '--------------------------------------------------------
    Public Function fstrRROpt(ByRef RR As Integer)
        ' Returns "" when RR is outside 1 to gintRoom. The capacity is appended for any intLEN
        ' other than 1, including 0; for example, intLEN 3 gives "教室:name、同時収容数 3".
        Dim s2 As String

        fstrRROpt = ""
        If RR <= 0 Or RR > 定義.gintRoom Then
            Exit Function
        End If
        s2 = ""
        If Not (定義.Room(RR).intLEN = 1) Then
            s2 = "同時収容数 " & Trim(定義.Room(RR).intLEN)
        End If
        If s2 = "" Then
            fstrRROpt = "教室:" & Trim(定義.Room(RR).strName)
        Else
            fstrRROpt = "教室:" & Trim(定義.Room(RR).strName) & "、" & s2
        End If
    End Function
    '--------------------------------------------------------
    '   先生の情報を探す
    '   "先生:山田,上限8,空き2"
    '   "先生:山田,総務主任,副教務,上限8,空き2,同ｸﾗｽ２度禁止,連続可"
    '--------------------------------------------------------
    Public Function fstrTTOpt(ByRef TT As Integer)
        ' Returns "" when TT is outside 1 to gintTeach. Non-empty parts are joined with "、" in a
        ' fixed order: strZoku6, daily limit, free hours, same-class ban, strZoku4, strZoku5,
        ' consecutive allowed, no break needed.
        Dim s2 As String

        fstrTTOpt = ""
        If TT <= 0 Or TT > 定義.gintTeach Then
            Exit Function
        End If
        s2 = ""
        If Trim(定義.Teach(TT).strZoku6) <> "" Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & Trim(定義.Teach(TT).strZoku6)
        End If
        If (定義.Teach(TT).optMAX > 0) Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & "上限 " & 定義.Teach(TT).optMAX & "時間/日"
        End If
        If (定義.Teach(TT).optNJKN > 0) Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & "空き " & 定義.Teach(TT).optNJKN & "時間/日"
        End If
        If (定義.Teach(TT).optONAJ > 0) Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & "同クラス２度/日を禁止"
        End If
        If Trim(定義.Teach(TT).strZoku4) <> "" Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & Trim(定義.Teach(TT).strZoku4)
        End If
        If Trim(定義.Teach(TT).strZoku5) <> "" Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & Trim(定義.Teach(TT).strZoku5)
        End If
        ' With Option Strict Off, the trimmed text is compared to the number numerically. opt1JKN
        ' counts only when it equals exactly 1.
        If Trim(定義.Teach(TT).optRENZOK) > 0 Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & "連続可"
        End If
        If Trim(定義.Teach(TT).opt1JKN) = 1 Then
            If s2 <> "" Then s2 = s2 & "、"
            s2 = s2 & "休憩不要"
        End If
        If s2 = "" Then
            fstrTTOpt = "先生:" & Trim(定義.Teach(TT).strName)
        Else
            fstrTTOpt = "先生:" & Trim(定義.Teach(TT).strName) & "、" & s2
        End If
    End Function
End Module
