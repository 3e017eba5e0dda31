' Records fixed lessons into the shared day-and-period occupancy tables and takes them out again.
' Each of the tables InClass, InRoom, InLesson and InTeach is indexed by class, room, subject
' group and teacher. For each DDHH(day, period) it holds a count in intNum(0) and up to 10 entries
' in slots 1 to 10. Parallel companion arrays (InClass2 and so on) hold each slot's start entry
' jnum and its period-position code. sJSetKakutei adds one ordinary JUGYO lesson with codes 20 to
' 23, sJSetKakutei2 adds a Sentaku selection for each of its class entries with codes 40 to 43,
' and sJOutTujyo removes what sJSetKakutei added. All three take the run length by reference and
' fill it in when it is 0, so the caller gets the computed length back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module AIgogo
    ''' <summary>
    ''' Places lesson JyUGYO on day iD for jLen periods starting at period iH, beginning at its
    ''' jnum-th period entry. It writes the position code into the lesson's own iOPT.iNM and appends
    ''' the lesson to the class, room, subject-group and teacher tables for every period of the run.
    ''' </summary>
    Public Sub sJSetKakutei(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim j As Integer
        Dim k As Integer
        Dim k2 As Integer

        Dim loopY As Integer
        Dim iDH As Integer
        Dim IDor As Integer

        '施設教科所属
        Dim intC As Integer
        '教室
        Dim intR As Integer
        '教科グループ
        Dim intL As Integer
        '教師
        Dim intT As Integer

        intC = JUGYO(JyUGYO).CRLT.intC
        intR = JUGYO(JyUGYO).CRLT.intR
        ' A room index above gintRoom is clamped to gintRoom and written back to the lesson, so
        ' sJOutTujyo, which reads CRLT.intR from the lesson, later looks in the same room.
        If intR > gintRoom Then
            JUGYO(JyUGYO).CRLT.intR = gintRoom
            intR = gintRoom
        End If
        intL = JUGYO(JyUGYO).CRLT.intL
        intT = JUGYO(JyUGYO).CRLT.intT

        ' When the caller passes 0, the length is the number of entries in intJnum(1..numMAX)
        ' equal to intJnum(jnum), counted anywhere in the list. E.g. intJnum 1,1,2,2,2 with jnum 3
        ' reads value 2 and gives jLen 3, which goes back to the caller through ByRef.
        If jLen = 0 Then
            j = JUGYO(JyUGYO).JYU.intJnum(jnum)
            k = JUGYO(JyUGYO).JYU.numMAX
            For loopY = 1 To k
                If j = JUGYO(JyUGYO).JYU.intJnum(loopY) Then
                    jLen = jLen + 1
                End If
            Next
        End If
        For loopY = 1 To jLen
            ' iDH steps through the periods from iH while IDor steps through the lesson's period
            ' entries from jnum. E.g. iH 4, jnum 2, jLen 3 covers periods 4, 5, 6 on entries 2, 3,
            ' 4.
            iDH = iH + loopY - 1
            IDor = jnum + loopY - 1
            ' Position code is 20 for a one-period lesson; otherwise the first period gets 21, the
            ' last 23 and any between them 22, so jLen 3 yields 21, 22, 23.
            If jLen = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(IDor) = 20
            ElseIf loopY = 1 Then
                JUGYO(JyUGYO).JYU.intHOPT(IDor) = 21
            ElseIf loopY = jLen Then
                JUGYO(JyUGYO).JYU.intHOPT(IDor) = 23
            Else
                JUGYO(JyUGYO).JYU.intHOPT(IDor) = 22
            End If
            JUGYO(JyUGYO).iOPT.iNM(iD, iDH) = JUGYO(JyUGYO).JYU.intHOPT(IDor)
            ' Append to the class list: the new count is intNum(0)+1, but once 10 entries exist
            ' the count stays 10 and slot 10 is overwritten instead of growing past the array.
            k2 = InClass(intC).DDHH(iD, iDH).intNum(0) + 1
            If k2 > 10 Then
                k2 = 10
                InClass(intC).DDHH(iD, iDH).intNum(0) = k2
            Else
                InClass(intC).DDHH(iD, iDH).intNum(0) = k2
            End If
            InClass(intC).DDHH(iD, iDH).intNum(k2) = JyUGYO
            InClass(intC).DDHH(iD, iDH).intKnum(k2) = JUGYO(JyUGYO).JYU.intKnum(IDor)
            ' The companion table stores the start entry jnum, not IDor, for every period of the
            ' run, and that is the value sJOutTujyo matches when removing.
            InClass2(intC).DDHH(iD, iDH).intJnum(k2) = jnum
            InClass2(intC).DDHH(iD, iDH).intHOPT(k2) = JUGYO(JyUGYO).iOPT.iNM(iD, iDH)

            ' The room, subject-group and teacher tables receive the same append with the same
            ' 10-entry cap.
            k2 = InRoom(intR).DDHH(iD, iDH).intNum(0) + 1
            If k2 > 10 Then
                k2 = 10
                InRoom(intR).DDHH(iD, iDH).intNum(0) = k2
            Else
                InRoom(intR).DDHH(iD, iDH).intNum(0) = k2
            End If
            InRoom(intR).DDHH(iD, iDH).intNum(k2) = JyUGYO
            InRoom(intR).DDHH(iD, iDH).intKnum(k2) = JUGYO(JyUGYO).JYU.intKnum(IDor)
            InRoom2(intR).DDHH(iD, iDH).intJnum(k2) = jnum
            InRoom2(intR).DDHH(iD, iDH).intHOPT(k2) = JUGYO(JyUGYO).iOPT.iNM(iD, iDH)

            k2 = InLesson(intL).DDHH(iD, iDH).intNum(0) + 1
            If k2 > 10 Then
                k2 = 10
                InLesson(intL).DDHH(iD, iDH).intNum(0) = k2
            Else
                InLesson(intL).DDHH(iD, iDH).intNum(0) = k2
            End If
            InLesson(intL).DDHH(iD, iDH).intNum(k2) = JyUGYO
            InLesson(intL).DDHH(iD, iDH).intKnum(k2) = JUGYO(JyUGYO).JYU.intKnum(IDor)
            InLesson2(intL).DDHH(iD, iDH).intJnum(k2) = jnum
            InLesson2(intL).DDHH(iD, iDH).intHOPT(k2) = JUGYO(JyUGYO).iOPT.iNM(iD, iDH)

            k2 = InTeach(intT).DDHH(iD, iDH).intNum(0) + 1
            If k2 > 10 Then
                k2 = 10
                InTeach(intT).DDHH(iD, iDH).intNum(0) = k2
            Else
                InTeach(intT).DDHH(iD, iDH).intNum(0) = k2
            End If
            InTeach(intT).DDHH(iD, iDH).intNum(k2) = JyUGYO
            InTeach(intT).DDHH(iD, iDH).intKnum(k2) = JUGYO(JyUGYO).JYU.intKnum(IDor)
            InTeach2(intT).DDHH(iD, iDH).intJnum(k2) = jnum
            InTeach2(intT).DDHH(iD, iDH).intHOPT(k2) = JUGYO(JyUGYO).iOPT.iNM(iD, iDH)
        Next
    End Sub
    ''' <summary>
    ''' Registers selection SNo on day iD from period iH like sJSetKakutei, but once per class entry
    ''' CRLT(1..intCRLTMAX), each with its own class, room, subject group and teacher. Each entry is
    ''' registered only on the periods whose jFlg character is ○.
    ''' </summary>
    Public Sub sJSetKakutei2(ByVal SNo As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim m As Integer
        Dim l As Integer
        Dim l2 As Integer

        Dim loopC As Integer
        Dim loopY As Integer
        Dim IDH As Integer
        Dim IDor As Integer
        Dim blnTTExist As Boolean = False
        ' Rooms already taken by an earlier class entry of a team-teaching selection.
        Dim intTTClassExist() As Integer = {}
        ' tmpTT is True when the selection's first name equals the team-teaching label, and it
        ' switches on the room de-duplication below.
        Dim tmpTT As Boolean = Sentaku(SNo).JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)"

        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer

        If jLen = 0 Then
            l = Sentaku(SNo).JYU.intJnum(jnum)
            m = Sentaku(SNo).JYU.numMAX
            For loopY = 1 To m
                If l = Sentaku(SNo).JYU.intJnum(loopY) Then
                    jLen = jLen + 1
                End If
            Next
        End If
        For loopC = 1 To Sentaku(SNo).intCRLTMAX
            intC = Sentaku(SNo).CRLT(loopC).intC
            intR = Sentaku(SNo).CRLT(loopC).intR

            ' For team teaching, blnTTExist is recomputed for each class entry as whether its room
            ' appeared in an earlier entry. For other selections it stays False, so every entry's
            ' room is registered.
            If tmpTT And intTTClassExist.Length > 0 Then
                blnTTExist = Array.Exists(intTTClassExist,
                                          Function(ByVal intE As Integer)
                                              Return intE = intR
                                          End Function)
            End If
            ' A room not seen before is added to the list. The first class entry using that room
            ' registers it, and later entries with the same room skip the room table.
            If tmpTT And blnTTExist = False Then
                Array.Resize(intTTClassExist, intTTClassExist.Length + 1)
                intTTClassExist(intTTClassExist.Length - 1) = intR
            End If
            intL = Sentaku(SNo).CRLT(loopC).intL
            intT = Sentaku(SNo).CRLT(loopC).intT
            For loopY = 1 To jLen
                IDH = iH + loopY - 1
                IDor = jnum + loopY - 1
                ' Mid is 1-based, so the IDor-th character of jFlg decides whether this class
                ' entry meets in that period. If the string is too short, Mid returns an empty
                ' result and the period is skipped for this entry only.
                If Mid(Sentaku(SNo).CRLT(loopC).jFlg, IDor, 1) = "○" Then
                    ' Codes 40 to 43 mirror 20 to 23 for selections. Because they are above 29,
                    ' sJOutTujyo never removes them.
                    If jLen = 1 Then
                        Sentaku(SNo).JYU.intHOPT(IDor) = 40
                    ElseIf loopY = 1 Then
                        Sentaku(SNo).JYU.intHOPT(IDor) = 41
                    ElseIf loopY = jLen Then
                        Sentaku(SNo).JYU.intHOPT(IDor) = 43
                    Else
                        Sentaku(SNo).JYU.intHOPT(IDor) = 42
                    End If
                    ' Sentaku's own iOPT.iNM is shared by all class entries, so every entry writes
                    ' the same code for the period.
                    Sentaku(SNo).iOPT.iNM(iD, IDH) = Sentaku(SNo).JYU.intHOPT(IDor)

                    l2 = InClass(intC).DDHH(iD, IDH).intNum(0) + 1
                    If l2 > 10 Then
                        l2 = 10
                        InClass(intC).DDHH(iD, IDH).intNum(0) = l2
                    Else
                        InClass(intC).DDHH(iD, IDH).intNum(0) = l2
                    End If
                    ' Slots here hold SNo, so a slot's number refers to Sentaku, whereas in
                    ' sJSetKakutei it refers to JUGYO. Only the intHOPT code tells the two kinds
                    ' apart.
                    InClass(intC).DDHH(iD, IDH).intNum(l2) = SNo
                    InClass(intC).DDHH(iD, IDH).intKnum(l2) = Sentaku(SNo).JYU.intKnum(IDor)
                    InClass2(intC).DDHH(iD, IDH).intJnum(l2) = jnum
                    InClass2(intC).DDHH(iD, IDH).intHOPT(l2) = Sentaku(SNo).iOPT.iNM(iD, IDH)

                    If blnTTExist = False Then
                        ' On the last period of the run, blnTTExist is set once the room is in the
                        ' list. This does not stop the current period, whose room entry is still
                        ' written just below.
                        If tmpTT AndAlso loopY = jLen AndAlso Array.Exists(intTTClassExist,
                                                                           Function(ByVal intE As Integer)
                                                                               Return intE = intR
                                                                           End Function) Then
                            blnTTExist = True
                        End If
                        l2 = InRoom(intR).DDHH(iD, IDH).intNum(0) + 1
                        ' The threshold 9 gives the same slot as the other tables: a count of 9 or
                        ' of 10 both lead to slot 10.
                        If l2 > 9 Then
                            l2 = 10
                            InRoom(intR).DDHH(iD, IDH).intNum(0) = l2
                        Else
                            InRoom(intR).DDHH(iD, IDH).intNum(0) = l2
                        End If
                        InRoom(intR).DDHH(iD, IDH).intNum(l2) = SNo
                        InRoom(intR).DDHH(iD, IDH).intKnum(l2) = Sentaku(SNo).JYU.intKnum(IDor)
                        InRoom2(intR).DDHH(iD, IDH).intJnum(l2) = jnum
                        InRoom2(intR).DDHH(iD, IDH).intHOPT(l2) = Sentaku(SNo).iOPT.iNM(iD, IDH)
                    End If
                    l2 = InLesson(intL).DDHH(iD, IDH).intNum(0) + 1
                    If l2 > 10 Then
                        l2 = 10
                        InLesson(intL).DDHH(iD, IDH).intNum(0) = l2
                    Else
                        InLesson(intL).DDHH(iD, IDH).intNum(0) = l2
                    End If
                    InLesson(intL).DDHH(iD, IDH).intNum(l2) = SNo
                    InLesson(intL).DDHH(iD, IDH).intKnum(l2) = Sentaku(SNo).JYU.intKnum(IDor)
                    InLesson2(intL).DDHH(iD, IDH).intJnum(l2) = jnum
                    InLesson2(intL).DDHH(iD, IDH).intHOPT(l2) = Sentaku(SNo).iOPT.iNM(iD, IDH)

                    l2 = InTeach(intT).DDHH(iD, IDH).intNum(0) + 1
                    If l2 > 10 Then
                        l2 = 10
                        InTeach(intT).DDHH(iD, IDH).intNum(0) = l2
                    Else
                        InTeach(intT).DDHH(iD, IDH).intNum(0) = l2
                    End If
                    InTeach(intT).DDHH(iD, IDH).intNum(l2) = SNo
                    InTeach(intT).DDHH(iD, IDH).intKnum(l2) = Sentaku(SNo).JYU.intKnum(IDor)
                    InTeach2(intT).DDHH(iD, IDH).intJnum(l2) = jnum
                    InTeach2(intT).DDHH(iD, IDH).intHOPT(l2) = Sentaku(SNo).iOPT.iNM(iD, IDH)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Takes lesson JyUGYO off day iD for jLen periods from period iH, undoing sJSetKakutei. It
    ''' resets the lesson's iOPT.iNM from the base pattern gintKihon and deletes the lesson's
    ''' entries from the class, room, subject-group and teacher tables.
    ''' </summary>
    Public Sub sJOutTujyo(ByVal JyUGYO As Integer, ByVal jnum As Integer, ByRef jLen As Integer, ByVal iD As Integer, ByVal iH As Integer)
        Dim j As Integer

        Dim l As Integer
        Dim m As Integer
        Dim loopX As Integer
        Dim loopY As Integer
        Dim lenJnum As Integer
        Dim IDH As Integer
        Dim IDor As Integer

        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer

        ' A day or period of 0 or less means the lesson is not placed, so there is nothing to
        ' remove.
        If iD <= 0 Or iH <= 0 Then Exit Sub

        ' No error handler is active, so an out-of-range index below raises to the caller.
        On Error GoTo 0
        intC = JUGYO(JyUGYO).CRLT.intC
        intR = JUGYO(JyUGYO).CRLT.intR
        intL = JUGYO(JyUGYO).CRLT.intL
        intT = JUGYO(JyUGYO).CRLT.intT

        ' The run length is derived as in sJSetKakutei, so passing 0 gives the same length the
        ' lesson was placed with, as long as its intJnum entries have not changed.
        If jLen = 0 Then
            m = JUGYO(JyUGYO).JYU.intJnum(jnum)
            l = JUGYO(JyUGYO).JYU.numMAX
            For loopY = 1 To l
                If m = JUGYO(JyUGYO).JYU.intJnum(loopY) Then
                    jLen = jLen + 1
                End If
            Next
        End If
        For loopY = 1 To jLen
            IDH = iH + loopY - 1
            IDor = jnum + loopY - 1

            ' Restores the lesson's day-period cell from the base pattern gintKihon rather than
            ' clearing it to zero.
            JUGYO(JyUGYO).iOPT.iNM(iD, IDH) = gintKihon.iNM(iD, IDH)

            ' lenJnum captures the count before any removal, so the scan and shift bounds stay
            ' fixed while entries are deleted.
            lenJnum = InClass(intC).DDHH(iD, IDH).intNum(0)
            'JyUGYOを入れてるのを除去
            For loopX = 1 To lenJnum
                ' An entry is removed only when its lesson number, start entry jnum and a code
                ' below 29 all match. Codes 40 to 43 written by sJSetKakutei2 under an equal
                ' number stay in place.
                If InClass(intC).DDHH(iD, IDH).intNum(loopX) = JyUGYO Then
                    If InClass2(intC).DDHH(iD, IDH).intJnum(loopX) = jnum Then
                        If InClass2(intC).DDHH(iD, IDH).intHOPT(loopX) < 29 Then
                            ' Deletion shifts the later slots left by one and zeroes the vacated
                            ' slot; slot 10 has no successor, so it is only zeroed. E.g. with
                            ' count 3 holding A, B, C and B in slot 2, slot 2 becomes C, slot 3
                            ' becomes 0 and the count drops to 2.
                            For j = loopX To lenJnum
                                If j < 10 Then
                                    'シフトさせる
                                    InClass(intC).DDHH(iD, IDH).intNum(j) = InClass(intC).DDHH(iD, IDH).intNum(j + 1)
                                    InClass(intC).DDHH(iD, IDH).intKnum(j) = InClass(intC).DDHH(iD, IDH).intKnum(j + 1)
                                    InClass2(intC).DDHH(iD, IDH).intJnum(j) = InClass2(intC).DDHH(iD, IDH).intJnum(j + 1)
                                    InClass2(intC).DDHH(iD, IDH).intHOPT(j) = InClass2(intC).DDHH(iD, IDH).intHOPT(j + 1)
                                    '後詰めに0を入れる
                                    InClass(intC).DDHH(iD, IDH).intNum(j + 1) = 0
                                    InClass(intC).DDHH(iD, IDH).intKnum(j + 1) = 0
                                    InClass2(intC).DDHH(iD, IDH).intJnum(j + 1) = 0
                                    InClass2(intC).DDHH(iD, IDH).intHOPT(j + 1) = 0
                                Else
                                    InClass(intC).DDHH(iD, IDH).intNum(j) = 0
                                    InClass(intC).DDHH(iD, IDH).intKnum(j) = 0
                                    InClass2(intC).DDHH(iD, IDH).intJnum(j) = 0
                                    InClass2(intC).DDHH(iD, IDH).intHOPT(j) = 0
                                End If
                            Next
                            ' The guard keeps the count from going below 0.
                            If InClass(intC).DDHH(iD, IDH).intNum(0) > 0 Then
                                InClass(intC).DDHH(iD, IDH).intNum(0) -= 1
                            End If
                        End If
                    End If
                End If
            Next
            ' Same removal for the room table, using the room index stored on the lesson, which
            ' sJSetKakutei may have clamped to gintRoom.
            lenJnum = InRoom(intR).DDHH(iD, IDH).intNum(0)
            'JyUGYOを入れてるのを除去
            For loopX = 1 To lenJnum
                If InRoom(intR).DDHH(iD, IDH).intNum(loopX) = JyUGYO Then
                    If InRoom2(intR).DDHH(iD, IDH).intJnum(loopX) = jnum Then
                        If InRoom2(intR).DDHH(iD, IDH).intHOPT(loopX) < 29 Then
                            For j = loopX To lenJnum
                                If j < 10 Then
                                    'シフトさせる
                                    InRoom(intR).DDHH(iD, IDH).intNum(j) = InRoom(intR).DDHH(iD, IDH).intNum(j + 1)
                                    InRoom(intR).DDHH(iD, IDH).intKnum(j) = InRoom(intR).DDHH(iD, IDH).intKnum(j + 1)
                                    InRoom2(intR).DDHH(iD, IDH).intJnum(j) = InRoom2(intR).DDHH(iD, IDH).intJnum(j + 1)
                                    InRoom2(intR).DDHH(iD, IDH).intHOPT(j) = InRoom2(intR).DDHH(iD, IDH).intHOPT(j + 1)
                                    '後詰めに0を入れる
                                    InRoom(intR).DDHH(iD, IDH).intNum(j + 1) = 0
                                    InRoom(intR).DDHH(iD, IDH).intKnum(j + 1) = 0
                                    InRoom2(intR).DDHH(iD, IDH).intJnum(j + 1) = 0
                                    InRoom2(intR).DDHH(iD, IDH).intHOPT(j + 1) = 0
                                Else
                                    InRoom(intR).DDHH(iD, IDH).intNum(j) = 0
                                    InRoom(intR).DDHH(iD, IDH).intKnum(j) = 0
                                    InRoom2(intR).DDHH(iD, IDH).intJnum(j) = 0
                                    InRoom2(intR).DDHH(iD, IDH).intHOPT(j) = 0
                                End If
                            Next
                            If InRoom(intR).DDHH(iD, IDH).intNum(0) > 0 Then
                                InRoom(intR).DDHH(iD, IDH).intNum(0) -= 1
                            End If
                        End If
                    End If
                End If
            Next
            lenJnum = InLesson(intL).DDHH(iD, IDH).intNum(0)
            'JyUGYOを入れてるのを除去
            For loopX = 1 To lenJnum
                If InLesson(intL).DDHH(iD, IDH).intNum(loopX) = JyUGYO Then
                    ' Subject-group and teacher entries match on number, jnum and a fixed-lesson
                    ' code below 29.
                    If InLesson2(intL).DDHH(iD, IDH).intJnum(loopX) = jnum AndAlso InLesson2(intL).DDHH(iD, IDH).intHOPT(loopX) < 29 Then
                        For j = loopX To lenJnum
                            If j < 10 Then
                                'シフトさせる
                                InLesson(intL).DDHH(iD, IDH).intNum(j) = InLesson(intL).DDHH(iD, IDH).intNum(j + 1)
                                InLesson(intL).DDHH(iD, IDH).intKnum(j) = InLesson(intL).DDHH(iD, IDH).intKnum(j + 1)
                                InLesson2(intL).DDHH(iD, IDH).intJnum(j) = InLesson2(intL).DDHH(iD, IDH).intJnum(j + 1)
                                InLesson2(intL).DDHH(iD, IDH).intHOPT(j) = InLesson2(intL).DDHH(iD, IDH).intHOPT(j + 1)
                                '後詰めに0を入れる
                                InLesson(intL).DDHH(iD, IDH).intNum(j + 1) = 0
                                InLesson(intL).DDHH(iD, IDH).intKnum(j + 1) = 0
                                InLesson2(intL).DDHH(iD, IDH).intJnum(j + 1) = 0
                                InLesson2(intL).DDHH(iD, IDH).intHOPT(j + 1) = 0
                            Else
                                InLesson(intL).DDHH(iD, IDH).intNum(j) = 0
                                InLesson(intL).DDHH(iD, IDH).intKnum(j) = 0
                                InLesson2(intL).DDHH(iD, IDH).intJnum(j) = 0
                                InLesson2(intL).DDHH(iD, IDH).intHOPT(j) = 0
                            End If
                        Next
                        If InLesson(intL).DDHH(iD, IDH).intNum(0) > 0 Then
                            InLesson(intL).DDHH(iD, IDH).intNum(0) -= 1
                        End If
                    End If
                End If
            Next
            ' Same removal for the teacher table, the last of the four, with the match conditions
            ' combined as in the subject-group table.
            lenJnum = InTeach(intT).DDHH(iD, IDH).intNum(0)
            'JyUGYOを入れてるのを除去
            For loopX = 1 To lenJnum
                If InTeach(intT).DDHH(iD, IDH).intNum(loopX) = JyUGYO Then
                    If InTeach2(intT).DDHH(iD, IDH).intJnum(loopX) = jnum AndAlso InTeach2(intT).DDHH(iD, IDH).intHOPT(loopX) < 29 Then
                        For j = loopX To lenJnum
                            If j < 10 Then
                                'シフトさせる
                                InTeach(intT).DDHH(iD, IDH).intNum(j) = InTeach(intT).DDHH(iD, IDH).intNum(j + 1)
                                InTeach(intT).DDHH(iD, IDH).intKnum(j) = InTeach(intT).DDHH(iD, IDH).intKnum(j + 1)
                                InTeach2(intT).DDHH(iD, IDH).intJnum(j) = InTeach2(intT).DDHH(iD, IDH).intJnum(j + 1)
                                InTeach2(intT).DDHH(iD, IDH).intHOPT(j) = InTeach2(intT).DDHH(iD, IDH).intHOPT(j + 1)
                                '後詰めに0を入れる
                                InTeach(intT).DDHH(iD, IDH).intNum(j + 1) = 0
                                InTeach(intT).DDHH(iD, IDH).intKnum(j + 1) = 0
                                InTeach2(intT).DDHH(iD, IDH).intJnum(j + 1) = 0
                                InTeach2(intT).DDHH(iD, IDH).intHOPT(j + 1) = 0
                            Else
                                InTeach(intT).DDHH(iD, IDH).intNum(j) = 0
                                InTeach(intT).DDHH(iD, IDH).intKnum(j) = 0
                                InTeach2(intT).DDHH(iD, IDH).intJnum(j) = 0
                                InTeach2(intT).DDHH(iD, IDH).intHOPT(j) = 0
                            End If
                        Next
                        If InTeach(intT).DDHH(iD, IDH).intNum(0) > 0 Then
                            InTeach(intT).DDHH(iD, IDH).intNum(0) -= 1
                        End If
                    End If
                End If
            Next
        Next
    End Sub
End Module
