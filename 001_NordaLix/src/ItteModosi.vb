' Keeps a step-tagged history of snapshots of the basic conditions, option conditions, class,
' room, lesson and teacher tables, and the Sentaku and JUGYO tables, and swaps those snapshots
' with the live globals to step backwards or forwards. The recorders sItteK, sItteO, sItteC,
' sItteR, sItteL, sItteT, sItteS and sItteJ append deep copies to per-table arrays, stamp each
' copy with the current TesuCNT, and reset every ItteXNUMAX so that no forward history survives a
' new record. sItteModosi walks each table downward, swaps every entry of the current TesuCNT with
' the live data, and then lowers TesuCNT. sItteModosiUndo raises TesuCNT and walks upward to swap
' the same entries back. sItteCLEAR either wipes the history or drops its oldest steps, and
' sItteModosiTZN compares recent snapshots with the live placement of one Sentaku or JUGYO item.
Option Strict Off
Option Explicit On
''' <summary>
''' All history arrays, counters and scratch copies are module-level globals, so the recorders, the
''' two restore walks and the clear routine all read and write the same state, and callers elsewhere
''' read the counters directly.
''' </summary>
Module ItteModosi
    ''' <summary>
    ''' With 0, every recorder returns at once and sItteCLEAR wipes the whole history. With 2, each
    ''' recorder first calls sItteCLEAR to drop old steps when its table count has passed the
    ''' matching ItteXMAX. Any other nonzero value records without that trimming.
    ''' </summary>
    Public gintItteFLG As Integer '一手戻しON/OFF
    ''' <summary>
    ''' Read only by sItteModosiTZN. A value of 1 limits the comparison to entries of the current
    ''' step, and 2 compares every entry whose TesuCNT is at or below the current one.
    ''' </summary>
    Public gintItteView As Integer
    ''' <summary>
    ''' When True, the recorders skip the gintItteFLG = 2 trimming, so the history can grow past the
    ''' ItteXMAX limits.
    ''' </summary>
    Public GBoolCancelCLEAR As Boolean = False
    ''' <summary>
    ''' Snapshot of the basic-condition globals. Its array members are Nothing until Initialize
    ''' runs, and sItteK and sItteCLEAR test gintGakko for Nothing to find slots that still need it.
    ''' </summary>
    Public Structure ItteKIHONTBL
        Dim TesuCNT As Integer
        '基本条件                                   0:学年条件（1年生は 「1」と設定する、全学年[1～6年生]は 「0」と設定する)
        'gintMAX（1:木曜日補講 2:上下棟対象クラスあり 3:Class追加授業あり 4:スポーツ関連授業あり）
        '   gintKihon.iNM(1,1)（学年 1～6）
        Dim gintGakko() As Integer     '  gintKihon.iNM(1,2)（クラスＮＯ 0（クラス指定なし）、1～）
        Dim gstrGName As String           '  gintKihon.iNM(1,3)（学年名称）
        Dim gintHiruyasumi As Integer  '  gintKihon.iNM(1,4)(1:大昼休み 2:中昼休み 3:小昼休み)
        Dim gstrJName As String           '  gintKihon.iNM(1,5)(授業名称)
        Dim gintDay As Integer
        Dim gstrDay() As String
        Dim gintHour As Integer
        Dim gstrHour() As String
        Dim gintMAX As Integer
        Dim gintKihon As tbl1416
        ''' <summary>
        ''' The sizes here (gintGakko 0..6, gstrDay 0..14, gstrHour 0..16) match the
        ''' element-by-element copies in sItteK, sItteKWK, sItteModosi and sItteModosiUndo. Live
        ''' elements beyond these bounds are never captured unless both places change together.
        ''' </summary>
        Public Sub Initialize()
            ReDim gintGakko(6)
            ReDim gstrDay(14)
            ReDim gstrHour(16)
            gintKihon.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' Snapshot of the option-condition globals. gintOPTKam is 4 by 101 (0..3, 0..100), which
    ''' matches the copy loops in sItteOWK and sItteModosiUndo.
    ''' </summary>
    Public Structure ItteOPTTBL
        Dim TesuCNT As Integer
        'オプション条件
        Dim gintOPTKamMAX As Integer '各クラス条件数
        Dim gintOPTKam(,) As Integer '1:時間の神 2:数学Ⅰの神 3:数学Aの神 4:連続移動補講
        Dim gintSIKO As Integer
        Dim gintABC As Integer   '均等授業フラグ 0:予備 1:A均等クラス 2:B均等クラス 3:A/B均等クラス
        Dim gintONAJI As Integer
        '大会フラグ 0:予備 1:予備 2:予備 3:予備 4:予備 10:陸上大会 11:柔道大会 12:水泳大会
        Dim gintOBIFLG As Integer '13:駅伝大会 14:予備 20:小人数クラス 21:中人数クラス 22:上下棟同時授業
        Dim gintOPTMAX As Integer
        Dim gintOPTREN As Integer
        Dim gintOPTRENBRK As Integer
        Dim gintOPTDBLV As Integer
        Dim gintOPTGOZEN As Integer
        Dim gintOPTYOKO As Integer
        Dim gintTCLSRen As Integer
        Dim gintOPTMASK As tbl1416  '           中庭専科授業（デフォルトはフランス語）
        Public Sub Initialize()
            ' ReDim Preserve keeps the values of an array that already has this shape, so calling
            ' Initialize on a slot that is already filled does not clear its gintOPTKam.
            ReDim Preserve gintOPTKam(3, 100)
            gintOPTMASK.Initialize()
        End Sub
        ''' <summary>
        ''' MemberwiseClone copies the value members and only the references to the arrays, so the
        ''' two arrays are replaced afterwards with their own copies, keeping the result independent
        ''' of the source.
        ''' </summary>
        Public Function Clones() As ItteOPTTBL
            Dim tmp As ItteOPTTBL
            Dim data = MemberwiseClone()
            If data Is Nothing Then
                tmp = New ItteOPTTBL
            Else
                tmp = DirectCast(data, ItteOPTTBL)
            End If
            ' Without this clone, the copy and the source would share one mask array, and a later
            ' change through either would show in both.
            tmp.gintOPTMASK.iNM = CType(gintOPTMASK.iNM.Clone, Integer(,))
            tmp.gintOPTKam = CType(gintOPTKam.Clone, Integer(,))
            Return tmp
        End Function
    End Structure
    ''' <summary>
    ''' One saved class. iNum is the class number used as an index into Class_Renamed, InClass and
    ''' InClass2, and gintClass is the class count at the time of saving. The matching InClass and
    ''' InClass2 copies sit at the same index in ItteC1 and ItteC2.
    ''' </summary>
    Public Structure ItteClassTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintClass As Integer
        Dim iNum As Integer
        Dim Class_Renamed As tblClass
        Public Sub Initialize()
            Class_Renamed.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' One saved room. iNum indexes Room, InRoom and InRoom2, gintRoom is the room count when
    ''' saved, and ItteR1 and ItteR2 hold the InRoom and InRoom2 copies at the same index.
    ''' </summary>
    Public Structure ItteRoomTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintRoom As Integer
        Dim iNum As Integer
        Dim Room As tblClass
        Public Sub Initialize()
            Room.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' One saved lesson entry. iNum indexes Lesson, InLesson and InLesson2, gintLesson is the count
    ''' when saved, and ItteL1 and ItteL2 hold the parallel copies.
    ''' </summary>
    Public Structure ItteLessonTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintLesson As Integer
        Dim iNum As Integer
        Dim Lesson As tblLesson
        Public Sub Initialize()
            Lesson.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' One saved teacher entry. iNum indexes Teach, InTeach and InTeach2, gintTeach is the count
    ''' when saved, and ItteT1 and ItteT2 hold the parallel copies.
    ''' </summary>
    Public Structure ItteTeachTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintTeach As Integer
        Dim iNum As Integer
        Dim Teach As tblTeach
        Public Sub Initialize()
            Teach.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' One saved Sentaku entry, indexed by iNum, with the gintSJyugyo count at saving time. It has
    ''' no parallel arrays.
    ''' </summary>
    Public Structure ItteSentakuTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintSJyugyo As Integer
        Dim iNum As Integer
        Dim Sentaku As tblGOUDO
        Public Sub Initialize()
            Sentaku.Initialize()
        End Sub
    End Structure
    ''' <summary>
    ''' One saved JUGYO entry, indexed by iNum, with the gintJyugyo count at saving time. It has no
    ''' parallel arrays.
    ''' </summary>
    Public Structure ItteJugyoTBL
        Dim TesuCNT As Integer
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        Dim gintJyugyo As Integer
        Dim iNum As Integer
        Dim JUGYO As tblJYUGYO
        Public Sub Initialize()
            JUGYO.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Step number stamped on every saved entry. sItteModosi restores the entries equal to it and
    ''' then lowers it by one, while sItteModosiUndo raises it first and then restores the entries
    ''' equal to the new value.
    ''' </summary>
    Public TesuCNT As Integer
    ''' <summary>
    ''' TesuCNT at the last record. sItteModosiUndo refuses to run once TesuCNT has climbed back to
    ''' this value.
    ''' </summary>
    Public TesuCNTMAX As Integer
    ''' <summary>
    ''' Lowered by sItteModosi, raised by sItteModosiUndo and trimmed by sItteCLEAR. A value of 0
    ''' blocks sItteModosi and sItteModosiTZN.
    ''' </summary>
    Public ItteCount As Integer
    ''' <summary>
    ''' ItteCount at the last record. Redo is allowed only while ItteCount is still below it.
    ''' </summary>
    Public ItteCountMAX As Integer
    ''' <summary>
    ''' Set to 1 the first time the user answers Yes in any recorder's out-of-memory dialog. After
    ''' that, every recorder skips the dialog and trims the history silently when allocation keeps
    ''' failing.
    ''' </summary>
    Public mMflg As Integer
    ''' <summary>
    ''' Per-table history arrays. Entries 1..ItteXNUM are applied steps that sItteModosi can undo,
    ''' and entries ItteXNUM+1..ItteXNUMAX are undone steps that sItteModosiUndo can reapply. No
    ''' recorder stores a snapshot in slot 0.
    ''' </summary>
    Public ItteK() As ItteKIHONTBL
    Public ItteO() As ItteOPTTBL
    Public ItteC() As ItteClassTBL
    ''' <summary>
    ''' ItteC1, ItteC2 and the matching R, L and T pairs run parallel to ItteC, ItteR, ItteL and
    ''' ItteT. Every resize and every compaction must treat the three arrays of a family together,
    ''' or their indices drift apart.
    ''' </summary>
    Public ItteC1() As tblIN
    Public ItteC2() As tblIN2
    Public ItteR() As ItteRoomTBL
    Public ItteR1() As tblIN
    Public ItteR2() As tblIN2
    Public ItteL() As ItteLessonTBL
    Public ItteL1() As tblIN
    Public ItteL2() As tblIN2
    Public ItteT() As ItteTeachTBL
    Public ItteT1() As tblIN
    Public ItteT2() As tblIN2
    Public ItteS() As ItteSentakuTBL
    Public ItteJ() As ItteJugyoTBL
    ''' <summary>
    ''' Scratch copies of the live item about to be overwritten. The sItteXWK helpers fill them just
    ''' before a swap, and the restore walks then store them into the history slot.
    ''' </summary>
    Public wkItteK As ItteKIHONTBL
    Public wkItteO As ItteOPTTBL
    Public wkItteC As ItteClassTBL
    Public wkItteC1 As tblIN
    Public wkItteC2 As tblIN2
    Public wkItteR As ItteRoomTBL
    Public wkItteR1 As tblIN
    Public wkItteR2 As tblIN2
    Public wkItteL As ItteLessonTBL
    Public wkItteL1 As tblIN
    Public wkItteL2 As tblIN2
    Public wkItteT As ItteTeachTBL
    Public wkItteT1 As tblIN
    Public wkItteT2 As tblIN2
    ''' <summary>
    ''' wkItteS and wkItteJ are one-element arrays that sItteSWK and sItteJWK rebuild on every call.
    ''' </summary>
    Public wkItteS() As ItteSentakuTBL
    Public wkItteJ() As ItteJugyoTBL
    ''' <summary>
    ''' Index of the newest applied entry in each table. A value of 0 means nothing can be undone in
    ''' that table.
    ''' </summary>
    Public ItteKNUM As Integer
    Public ItteONUM As Integer
    Public ItteCNUM As Integer
    Public ItteRNUM As Integer
    Public ItteLNUM As Integer
    Public ItteTNUM As Integer
    Public ItteSNUM As Integer
    Public ItteJNUM As Integer
    ''' <summary>
    ''' Highest index a forward walk may reach. Every recorder sets all eight of these to the
    ''' current ItteXNUM, which discards any undone steps above it.
    ''' </summary>
    Public ItteKNUMAX As Integer
    Public ItteONUMAX As Integer
    Public ItteCNUMAX As Integer
    Public ItteRNUMAX As Integer
    Public ItteLNUMAX As Integer
    Public ItteTNUMAX As Integer
    Public ItteSNUMAX As Integer
    Public ItteJNUMAX As Integer
    ''' <summary>
    ''' Limits compared against ItteXNUM when gintItteFLG is 2. This module only reads them.
    ''' </summary>
    Public ItteKMAX As Integer
    Public ItteOMAX As Integer
    Public ItteCMAX As Integer
    Public ItteRMAX As Integer
    Public ItteLMAX As Integer
    Public ItteTMAX As Integer
    Public ItteSMAX As Integer
    Public ItteJMAX As Integer
    ''' <summary>
    ''' Small sets of distinct numbers. Element 0 holds the count and elements 1..count hold the
    ''' values, and sUpDispReg fills them up to 199 entries.
    ''' </summary>
    Public updateCC(200) As Integer
    Public updateRR(200) As Integer
    Public updateLL(200) As Integer
    Public updateTT(200) As Integer
    ''' <summary>
    ''' Deep copy of a basic-condition snapshot. It starts from an initialized table so every array
    ''' member exists, then clones each array so the result shares none with target. The restore
    ''' walks rely on this when they store wkItteK, whose arrays are overwritten by the next
    ''' sItteKWK call. Every array in target must be non-Nothing, because .Clone is called on each
    ''' one.
    ''' </summary>
    Public Function ItteKIHONTBLClones(ByVal target As ItteKIHONTBL) As ItteKIHONTBL
        ItteKIHONTBLClones = New ItteKIHONTBL()
        ItteKIHONTBLClones.Initialize()
        With target
            ItteKIHONTBLClones.TesuCNT = .TesuCNT
            ItteKIHONTBLClones.gintGakko = .gintGakko.Clone()
            ItteKIHONTBLClones.gstrGName = .gstrGName
            ItteKIHONTBLClones.gintHiruyasumi = .gintHiruyasumi
            ItteKIHONTBLClones.gstrJName = .gstrJName
            ItteKIHONTBLClones.gintDay = .gintDay
            ItteKIHONTBLClones.gstrDay = .gstrDay.Clone()
            ItteKIHONTBLClones.gintHour = .gintHour
            ItteKIHONTBLClones.gstrHour = .gstrHour.Clone()
            ItteKIHONTBLClones.gintMAX = .gintMAX
            ItteKIHONTBLClones.gintKihon.iNM = CType(.gintKihon.iNM.Clone, Integer(,))
        End With
    End Function
    ''' <summary>
    ''' Deep copy of an option snapshot. Both two-dimensional arrays are cloned, so storing wkItteO
    ''' into a history slot gives the slot its own copies even though sItteOWK assigns the live mask
    ''' directly.
    ''' </summary>
    Public Function ItteOPTTBLClones(ByVal target As ItteOPTTBL) As ItteOPTTBL
        ItteOPTTBLClones = New ItteOPTTBL()
        ItteOPTTBLClones.Initialize()
        With target
            ItteOPTTBLClones.TesuCNT = .TesuCNT
            ItteOPTTBLClones.gintOPTKamMAX = .gintOPTKamMAX
            ItteOPTTBLClones.gintOPTKam = CType(.gintOPTKam.Clone, Integer(,))
            ItteOPTTBLClones.gintSIKO = .gintSIKO
            ItteOPTTBLClones.gintABC = .gintABC
            ItteOPTTBLClones.gintONAJI = .gintONAJI
            ItteOPTTBLClones.gintOBIFLG = .gintOBIFLG
            ItteOPTTBLClones.gintOPTMAX = .gintOPTMAX
            ItteOPTTBLClones.gintOPTREN = .gintOPTREN
            ItteOPTTBLClones.gintOPTRENBRK = .gintOPTRENBRK
            ItteOPTTBLClones.gintOPTDBLV = .gintOPTDBLV
            ItteOPTTBLClones.gintOPTGOZEN = .gintOPTGOZEN
            ItteOPTTBLClones.gintOPTYOKO = .gintOPTYOKO
            ItteOPTTBLClones.gintTCLSRen = .gintTCLSRen
            ItteOPTTBLClones.gintOPTMASK.iNM = CType(.gintOPTMASK.iNM.Clone, Integer(,))
        End With
    End Function
    ''' <summary>
    ''' Copies the header fields and passes the class data through tClaClones. How deep that copy
    ''' goes depends on tClaClones.
    ''' </summary>
    Public Function ItteClassTBLClones(ByVal target As ItteClassTBL) As ItteClassTBL
        ItteClassTBLClones = New ItteClassTBL()
        ItteClassTBLClones.Initialize()
        With target
            ItteClassTBLClones.TesuCNT = .TesuCNT
            ItteClassTBLClones.gintClass = .gintClass
            ItteClassTBLClones.iNum = .iNum
            ItteClassTBLClones.Class_Renamed = tClaClones(.Class_Renamed)
        End With
    End Function

    ''' <summary>
    ''' Same as ItteClassTBLClones for rooms, using the same tClaClones helper because Room has the
    ''' same tblClass type.
    ''' </summary>
    Public Function ItteRoomTBLClones(ByVal target As ItteRoomTBL) As ItteRoomTBL
        ItteRoomTBLClones = New ItteRoomTBL()
        ItteRoomTBLClones.Initialize()
        With target
            ItteRoomTBLClones.TesuCNT = .TesuCNT
            ItteRoomTBLClones.gintRoom = .gintRoom
            ItteRoomTBLClones.iNum = .iNum
            ItteRoomTBLClones.Room = tClaClones(.Room)
        End With
    End Function
    ''' <summary>
    ''' Copies a lesson snapshot, with the lesson data going through tLesClones.
    ''' </summary>
    Public Function ItteLessonTBLClones(ByVal target As ItteLessonTBL) As ItteLessonTBL
        ItteLessonTBLClones = New ItteLessonTBL()
        ItteLessonTBLClones.Initialize()
        With target
            ItteLessonTBLClones.TesuCNT = .TesuCNT
            ItteLessonTBLClones.gintLesson = .gintLesson
            ItteLessonTBLClones.iNum = .iNum
            ItteLessonTBLClones.Lesson = tLesClones(.Lesson)
        End With
    End Function
    ''' <summary>
    ''' Copies a teacher snapshot through the Clones method of tblTeach.
    ''' </summary>
    Public Function ItteTeachTBLClones(ByVal target As ItteTeachTBL) As ItteTeachTBL
        ItteTeachTBLClones = New ItteTeachTBL()
        ItteTeachTBLClones.Initialize()
        With target
            ItteTeachTBLClones.TesuCNT = .TesuCNT
            ItteTeachTBLClones.gintTeach = .gintTeach
            ItteTeachTBLClones.iNum = .iNum
            ItteTeachTBLClones.Teach = .Teach.Clones()
        End With
    End Function
    ''' <summary>
    ''' Copies a Sentaku snapshot through the Clones method of tblGOUDO.
    ''' </summary>
    Public Function ItteSentakuTBLClones(ByVal target As ItteSentakuTBL) As ItteSentakuTBL
        ItteSentakuTBLClones = New ItteSentakuTBL()
        ItteSentakuTBLClones.Initialize()
        With target
            ItteSentakuTBLClones.TesuCNT = .TesuCNT
            ItteSentakuTBLClones.gintSJyugyo = .gintSJyugyo
            ItteSentakuTBLClones.iNum = .iNum
            ItteSentakuTBLClones.Sentaku = .Sentaku.Clones()
        End With
    End Function
    ''' <summary>
    ''' Copies a JUGYO snapshot through tJYUGYOClones.
    ''' </summary>
    Public Function ItteJugyoTBLClones(ByVal target As ItteJugyoTBL) As ItteJugyoTBL
        ItteJugyoTBLClones = New ItteJugyoTBL()
        ItteJugyoTBLClones.Initialize()
        With target
            ItteJugyoTBLClones.TesuCNT = .TesuCNT
            ItteJugyoTBLClones.gintJyugyo = .gintJyugyo
            ItteJugyoTBLClones.iNum = .iNum
            ItteJugyoTBLClones.JUGYO = tJYUGYOClones(.JUGYO)
        End With
    End Function


    ''' <summary>
    ''' Adds the four numbers in UpCRLT (intC, intR, intL, intT) to the sets updateCC, updateRR,
    ''' updateLL and updateTT, each only if it is not already present. Element 0 of each set is its
    ''' count, and a full set (199 entries) silently ignores new values. Duplicates and full sets
    ''' leave the set unchanged. The variable j is not used.
    ''' </summary>
    Public Sub sUpDispReg(ByRef UpCRLT As tblCRLT)
        Dim i, j As Integer
        'C担任、R担任、L担任、T担任の表示更新クラスレジスタを行う
        '顔データラベル数のオーバーチェック
        If updateCC(0) > 0 Then
            ' When the value is found, i stops at its index, which is no more than the count. When
            ' it is not found, the For loop leaves i at count + 1, and the test below uses that
            ' value as the append position.
            For i = 1 To updateCC(0)
                If updateCC(i) = UpCRLT.intC Then
                    Exit For
                End If
            Next i
        Else
            ' An empty set skips the search, so the first value goes into element 1.
            i = 1
        End If
        ' Example: with updateCC(0) = 2 holding 5 and 7, intC = 7 stops at i = 2 and nothing is
        ' added. intC = 9 ends with i = 3, which is above 2 and below 200, so the count becomes 3
        ' and updateCC(3) = 9. At count 199 the search ends at i = 200, and the test fails because
        ' the array ends at index 200.
        If i > updateCC(0) And i < 200 Then
            updateCC(0) = updateCC(0) + 1
            updateCC(i) = UpCRLT.intC
        End If
        ' The same search-then-append is repeated for rooms, lessons and teachers. Each register
        ' is independent, so a value can be new in one set and already present in another.
        If updateRR(0) > 0 Then
            For i = 1 To updateRR(0)
                If updateRR(i) = UpCRLT.intR Then
                    Exit For
                End If
            Next i
        Else
            i = 1
        End If
        If i > updateRR(0) And i < 200 Then
            updateRR(0) = updateRR(0) + 1
            updateRR(i) = UpCRLT.intR
        End If
        If updateLL(0) > 0 Then
            For i = 1 To updateLL(0)
                If updateLL(i) = UpCRLT.intL Then
                    Exit For
                End If
            Next i
        Else
            i = 1
        End If
        If i > updateLL(0) And i < 200 Then
            updateLL(0) = updateLL(0) + 1
            updateLL(i) = UpCRLT.intL
        End If
        If updateTT(0) > 0 Then
            For i = 1 To updateTT(0)
                If updateTT(i) = UpCRLT.intT Then
                    Exit For
                End If
            Next i
        Else
            i = 1
        End If
        If i > updateTT(0) And i < 200 Then
            updateTT(0) = updateTT(0) + 1
            updateTT(i) = UpCRLT.intT
        End If
    End Sub
    ''' <summary>
    ''' Records the live basic-condition globals as one new ItteK entry for the current TesuCNT. It
    ''' grows ItteK by one slot, initializes new slots, copies element by element, clones
    ''' gintKihon.iNM, enables the two history menu items, and discards any forward history. The
    ''' error handler retries allocation failures and can trim old steps.
    ''' </summary>
    Public Sub sItteK()
        Dim i, j, k, m As Integer
        Dim wkK As ItteKIHONTBL
        ' Set before the enabled check, so callers see a change flagged even when history
        ' recording is off.
        gintUpdateFlg = 1
        On Error GoTo ErrItteK
        ' gintModeFLG = 1 also suppresses recording, independently of gintItteFLG.
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        ' Trimming happens before the new entry is added, so the table can reach ItteKMAX + 1
        ' entries before the next record trims it.
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteKNUM > ItteKMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        ' Recording a new step makes the current point the new maximum for both counters, so
        ' sItteModosiUndo has nothing to reapply afterwards.
        TesuCNTMAX = TesuCNT
        ' i is reset to 0 before each allocation attempt. When the error handler's trimming path
        ' sets i to 1 and resumes after the failed statement, this loop calls sItteCLEAR to drop
        ' old steps and tries the ReDim again. A clean pass leaves i at 0 and exits.
        Do
            i = 0
            ' ReDim Preserve adds one slot at index ItteKNUM + 1. New slots have Nothing arrays,
            ' so every slot is checked and initialized before the element-wise copy below writes
            ' into them.
            ReDim Preserve ItteK(ItteKNUM + 1)
            For j = 0 To ItteK.Length - 1
                If ItteK(j).gintGakko Is Nothing Then
                    ItteK(j).Initialize()
                End If
            Next j
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        ' The counter is advanced before writing, so entries start at index 1 and slot 0 keeps
        ' TesuCNT 0. The restore walk relies on that value to stop when it reaches slot 0 while
        ' TesuCNT is above 0.
        ItteKNUM = ItteKNUM + 1
        ItteK(ItteKNUM).TesuCNT = TesuCNT
        ' Copying element by element into the slot's own arrays, instead of assigning the live
        ' arrays, keeps the snapshot from changing when the live globals are edited later.
        ItteK(ItteKNUM).gintGakko(0) = gintGakko(0)
        ItteK(ItteKNUM).gintGakko(1) = gintGakko(1)
        ItteK(ItteKNUM).gintGakko(2) = gintGakko(2)
        ItteK(ItteKNUM).gintGakko(3) = gintGakko(3)
        ItteK(ItteKNUM).gintGakko(4) = gintGakko(4)
        ItteK(ItteKNUM).gintGakko(5) = gintGakko(5)
        ItteK(ItteKNUM).gintGakko(6) = gintGakko(6)
        ItteK(ItteKNUM).gstrGName = gstrGName
        ItteK(ItteKNUM).gintHiruyasumi = gintHiruyasumi
        ItteK(ItteKNUM).gstrJName = gstrJName
        ItteK(ItteKNUM).gintDay = gintDay
        ItteK(ItteKNUM).gstrDay(0) = gstrDay(0)
        ItteK(ItteKNUM).gstrDay(1) = gstrDay(1)
        ItteK(ItteKNUM).gstrDay(2) = gstrDay(2)
        ItteK(ItteKNUM).gstrDay(3) = gstrDay(3)
        ItteK(ItteKNUM).gstrDay(4) = gstrDay(4)
        ItteK(ItteKNUM).gstrDay(5) = gstrDay(5)
        ItteK(ItteKNUM).gstrDay(6) = gstrDay(6)
        ItteK(ItteKNUM).gstrDay(7) = gstrDay(7)
        ItteK(ItteKNUM).gstrDay(8) = gstrDay(8)
        ItteK(ItteKNUM).gstrDay(9) = gstrDay(9)
        ItteK(ItteKNUM).gstrDay(10) = gstrDay(10)
        ItteK(ItteKNUM).gstrDay(11) = gstrDay(11)
        ItteK(ItteKNUM).gstrDay(12) = gstrDay(12)
        ItteK(ItteKNUM).gstrDay(13) = gstrDay(13)
        ItteK(ItteKNUM).gstrDay(14) = gstrDay(14)
        ItteK(ItteKNUM).gintHour = gintHour
        ItteK(ItteKNUM).gstrHour(0) = gstrHour(0)
        ItteK(ItteKNUM).gstrHour(1) = gstrHour(1)
        ItteK(ItteKNUM).gstrHour(2) = gstrHour(2)
        ItteK(ItteKNUM).gstrHour(3) = gstrHour(3)
        ItteK(ItteKNUM).gstrHour(4) = gstrHour(4)
        ItteK(ItteKNUM).gstrHour(5) = gstrHour(5)
        ItteK(ItteKNUM).gstrHour(6) = gstrHour(6)
        ItteK(ItteKNUM).gstrHour(7) = gstrHour(7)
        ItteK(ItteKNUM).gstrHour(8) = gstrHour(8)
        ItteK(ItteKNUM).gstrHour(9) = gstrHour(9)
        ItteK(ItteKNUM).gstrHour(10) = gstrHour(10)
        ItteK(ItteKNUM).gstrHour(11) = gstrHour(11)
        ItteK(ItteKNUM).gstrHour(12) = gstrHour(12)
        ItteK(ItteKNUM).gstrHour(13) = gstrHour(13)
        ItteK(ItteKNUM).gstrHour(14) = gstrHour(14)
        ItteK(ItteKNUM).gstrHour(15) = gstrHour(15)
        ItteK(ItteKNUM).gstrHour(16) = gstrHour(16)
        ItteK(ItteKNUM).gintMAX = gintMAX
        ' Cloning gives the snapshot its own copy of the two-dimensional array. A plain assignment
        ' would store a reference to the live array.
        ItteK(ItteKNUM).gintKihon.iNM = CType(gintKihon.iNM.Clone, Integer(,))
        ' Both history menu items become available as soon as one entry exists. sItteCLEAR and the
        ' restore walks turn them off again.
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ' All eight maxima are set to the current counts, not only this table's, because a new
        ' record invalidates the forward history of every table together.
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
' Shared pattern of every recorder. The first four failures re-run the failing statement with
' Resume. After that, the user is asked once whether to give up old history, or the handler trims
' silently once mMflg is 1.
ErrItteK:
        ' Static keeps the retry count across calls. It is set back to 0 on every path that leaves
        ' the retry phase, so each new failure gets four fresh retries.
        Static retryCount As Integer
        retryCount = retryCount + 1
        ' Resume re-executes the statement that raised the error, which is usually the ReDim
        ' inside the allocation loop.
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                ' Yes marks the trim path (i = 1), remembers the choice in mMflg, and continues
                ' after the failed statement, so the allocation loop calls sItteCLEAR and retries.
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                ' No clears the error and re-executes the same statement, so the allocation is
                ' attempted again without freeing anything.
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        ' Reached only when mMflg is already 1. It takes the trim path without asking again.
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures the live basic conditions into wkItteK just before a restore walk overwrites them.
    ''' It writes element by element into wkItteK's arrays and never calls Initialize, so those
    ''' arrays must already exist with at least the bounds used here.
    ''' </summary>
    Public Sub sItteKWK()
        wkItteK.TesuCNT = TesuCNT
        wkItteK.gintGakko(0) = gintGakko(0)
        wkItteK.gintGakko(1) = gintGakko(1)
        wkItteK.gintGakko(2) = gintGakko(2)
        wkItteK.gintGakko(3) = gintGakko(3)
        wkItteK.gintGakko(4) = gintGakko(4)
        wkItteK.gintGakko(5) = gintGakko(5)
        wkItteK.gintGakko(6) = gintGakko(6)
        wkItteK.gstrGName = gstrGName
        wkItteK.gintHiruyasumi = gintHiruyasumi
        wkItteK.gstrJName = gstrJName
        wkItteK.gintDay = gintDay
        wkItteK.gstrDay(0) = gstrDay(0)
        wkItteK.gstrDay(1) = gstrDay(1)
        wkItteK.gstrDay(2) = gstrDay(2)
        wkItteK.gstrDay(3) = gstrDay(3)
        wkItteK.gstrDay(4) = gstrDay(4)
        wkItteK.gstrDay(5) = gstrDay(5)
        wkItteK.gstrDay(6) = gstrDay(6)
        wkItteK.gstrDay(7) = gstrDay(7)
        wkItteK.gstrDay(8) = gstrDay(8)
        wkItteK.gstrDay(9) = gstrDay(9)
        wkItteK.gstrDay(10) = gstrDay(10)
        wkItteK.gstrDay(11) = gstrDay(11)
        wkItteK.gstrDay(12) = gstrDay(12)
        wkItteK.gstrDay(13) = gstrDay(13)
        wkItteK.gstrDay(14) = gstrDay(14)
        wkItteK.gintHour = gintHour
        wkItteK.gstrHour(0) = gstrHour(0)
        wkItteK.gstrHour(1) = gstrHour(1)
        wkItteK.gstrHour(2) = gstrHour(2)
        wkItteK.gstrHour(3) = gstrHour(3)
        wkItteK.gstrHour(4) = gstrHour(4)
        wkItteK.gstrHour(5) = gstrHour(5)
        wkItteK.gstrHour(6) = gstrHour(6)
        wkItteK.gstrHour(7) = gstrHour(7)
        wkItteK.gstrHour(8) = gstrHour(8)
        wkItteK.gstrHour(9) = gstrHour(9)
        wkItteK.gstrHour(10) = gstrHour(10)
        wkItteK.gstrHour(11) = gstrHour(11)
        wkItteK.gstrHour(12) = gstrHour(12)
        wkItteK.gstrHour(13) = gstrHour(13)
        wkItteK.gstrHour(14) = gstrHour(14)
        wkItteK.gstrHour(15) = gstrHour(15)
        wkItteK.gstrHour(16) = gstrHour(16)
        wkItteK.gintMAX = gintMAX
        ' The clone keeps wkItteK independent of the live gintKihon, whose array is replaced right
        ' after this call in the restore walk.
        wkItteK.gintKihon.iNM = CType(gintKihon.iNM.Clone, Integer(,))
    End Sub
    ''' <summary>
    ''' Captures the live option conditions into wkItteO before a swap. Initialize guarantees the 4
    ''' by 101 gintOPTKam exists, and the loop copies values into it instead of sharing the live
    ''' array.
    ''' </summary>
    Public Sub sItteOWK()
        Dim i As Integer
        wkItteO.Initialize()
        wkItteO.TesuCNT = TesuCNT
        wkItteO.gintOPTKamMAX = gintOPTKamMAX
        For i = 0 To 100
            wkItteO.gintOPTKam(0, i) = gintOPTKam(0, i)
            wkItteO.gintOPTKam(1, i) = gintOPTKam(1, i)
            wkItteO.gintOPTKam(2, i) = gintOPTKam(2, i)
            wkItteO.gintOPTKam(3, i) = gintOPTKam(3, i)
        Next i
        wkItteO.gintSIKO = gintSIKO
        wkItteO.gintABC = gintABC
        wkItteO.gintONAJI = gintONAJI
        ' gintOBIFLG is read from the prin module and not from a global of this module, and the
        ' restore walks write it back to the same place.
        wkItteO.gintOBIFLG = prin.gintOBIFLG
        wkItteO.gintOPTMAX = gintOPTMAX
        wkItteO.gintOPTREN = gintOPTREN
        wkItteO.gintOPTRENBRK = gintOPTRENBRK
        wkItteO.gintOPTDBLV = gintOPTDBLV
        wkItteO.gintOPTGOZEN = gintOPTGOZEN
        wkItteO.gintOPTYOKO = gintOPTYOKO
        wkItteO.gintTCLSRen = gintTCLSRen
        ' The mask is assigned as a structure, so wkItteO refers to the live mask array.
        ' ItteOPTTBLClones later gives the history slot its own copy when wkItteO is stored.
        wkItteO.gintOPTMASK = gintMASK
    End Sub
    ''' <summary>
    ''' Records the live option conditions as one new ItteO entry for the current TesuCNT. It
    ''' follows the same allocation, retry and forward-history reset pattern as sItteK, but it
    ''' clones whole arrays instead of copying element by element.
    ''' </summary>
    Public Sub sItteO()
        Dim i, j As Integer
        Dim wkO As ItteOPTTBL
        gintUpdateFlg = 1
        On Error GoTo ErrItteO
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteONUM > ItteOMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            ' Only the newly added top slot is initialized here. Existing slots already hold their
            ' arrays from earlier records.
            ReDim Preserve ItteO(ItteONUM + 1)
            ItteO(ItteONUM + 1).Initialize()
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        ItteONUM = ItteONUM + 1
        ItteO(ItteONUM).TesuCNT = TesuCNT
        ItteO(ItteONUM).gintOPTKamMAX = gintOPTKamMAX
        ItteO(ItteONUM).gintOPTKam = CType(gintOPTKam.Clone, Integer(,))
        ItteO(ItteONUM).gintSIKO = gintSIKO
        ItteO(ItteONUM).gintABC = gintABC
        ItteO(ItteONUM).gintONAJI = gintONAJI
        ItteO(ItteONUM).gintOBIFLG = prin.gintOBIFLG
        ItteO(ItteONUM).gintOPTMAX = gintOPTMAX
        ItteO(ItteONUM).gintOPTREN = gintOPTREN
        ItteO(ItteONUM).gintOPTRENBRK = gintOPTRENBRK
        ItteO(ItteONUM).gintOPTDBLV = gintOPTDBLV
        ItteO(ItteONUM).gintOPTGOZEN = gintOPTGOZEN
        ItteO(ItteONUM).gintOPTYOKO = gintOPTYOKO
        ItteO(ItteONUM).gintTCLSRen = gintTCLSRen
        ' Assigning the whole structure and then replacing iNM with a clone leaves the snapshot's
        ' mask independent of the live gintMASK.
        ItteO(ItteONUM).gintOPTMASK = gintMASK
        ItteO(ItteONUM).gintOPTMASK.iNM = CType(gintMASK.iNM.Clone, Integer(,))
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteO:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Records class data for the current TesuCNT. cNO = 0 (or any negative value) saves every
    ''' class from 1 to gintClass as separate entries, and a positive cNO saves just that class.
    ''' Each entry also carries the matching InClass and InClass2 copies in ItteC1 and ItteC2 at the
    ''' same index.
    ''' </summary>
    Public Sub sItteC(ByVal cNO As Integer)
        Dim i, j, k, m As Integer
        Dim wkC As ItteClassTBL
        gintUpdateFlg = 1
        ' The counter advances on every call, even when recording is disabled, and wraps from
        ' 10001 back to 1, so it always stays within 1..10000.
        CCHGFlg3 = CCHGFlg3 + 1
        If CCHGFlg3 > 10000 Then
            CCHGFlg3 = 1
        End If
        On Error GoTo ErrItteC
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteCNUM > ItteCMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        ' Negative numbers are treated as 0, which selects the all-classes path.
        If cNO < 0 Then cNO = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            ' Saving all classes needs gintClass new slots. Example: with ItteCNUM = 10 and
            ' gintClass = 4, the arrays grow to index 14, and entries 11..14 receive classes 1..4.
            If cNO = 0 Then
                ReDim Preserve ItteC(ItteCNUM + gintClass)
                ReDim Preserve ItteC1(ItteCNUM + gintClass)
                ReDim Preserve ItteC2(ItteCNUM + gintClass)
                For j = 0 To ItteCNUM + gintClass
                    ' Slots with a Nothing inner array, meaning fresh ones from ReDim, are
                    ' initialized in all three parallel arrays so later clones and swaps do not
                    ' meet Nothing members.
                    If ItteC(j).Class_Renamed.iOPT.iNM Is Nothing Then
                        ItteC(j).Initialize()
                    End If
                    If ItteC1(j).DDHH Is Nothing Then
                        ItteC1(j).Initialize()
                    End If
                    If ItteC2(j).DDHH Is Nothing Then
                        ItteC2(j).Initialize()
                    End If
                Next j
            Else
                ReDim Preserve ItteC(ItteCNUM + 1)
                ReDim Preserve ItteC1(ItteCNUM + 1)
                ReDim Preserve ItteC2(ItteCNUM + 1)
                For j = 0 To ItteCNUM + 1
                    If ItteC(j).Class_Renamed.iOPT.iNM Is Nothing Then
                        ItteC(j).Initialize()
                    End If
                    If ItteC1(j).DDHH Is Nothing Then
                        ItteC1(j).Initialize()
                    End If
                    If ItteC2(j).DDHH Is Nothing Then
                        ItteC2(j).Initialize()
                    End If
                Next j
            End If
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If cNO = 0 Then
            ' Every class of one record shares the same TesuCNT, so a single restore walk puts all
            ' of them back together.
            For j = 1 To gintClass
                ItteCNUM = ItteCNUM + 1
                ItteC(ItteCNUM).TesuCNT = TesuCNT
                ItteC(ItteCNUM).gintClass = gintClass
                '<VBPorting 1.09> Conversion maximum:  10 
                '<VBPorting 1.03> Conversion maximum:  10 
                ItteC(ItteCNUM).iNum = j
                ItteC(ItteCNUM).Class_Renamed = Class_Renamed(j).Clones()
                ItteC1(ItteCNUM) = InClass(j).Clones()
                ItteC2(ItteCNUM) = InClass2(j).Clones()
            Next j
        Else
            '<VBPorting 1.09> Conversion maximum:  10 
            '<VBPorting 1.03> Conversion maximum:  10 
            ItteCNUM = ItteCNUM + 1
            ItteC(ItteCNUM).TesuCNT = TesuCNT
            ItteC(ItteCNUM).gintClass = gintClass
            ItteC(ItteCNUM).iNum = cNO
            ' When cNO is above gintClass, only the header fields are written and the slot keeps
            ' whatever data it already had, for example the initialized empty data of a fresh
            ' slot.
            If cNO <= gintClass Then
                ItteC(ItteCNUM).Class_Renamed = Class_Renamed(cNO).Clones()
                ItteC1(ItteCNUM) = InClass(cNO).Clones()
                ItteC2(ItteCNUM) = InClass2(cNO).Clones()
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteC:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live class cNO into wkItteC, wkItteC1 and wkItteC2 before a swap. The data is
    ''' copied only when cNO is at most ExtraGint + 1. The restore walks pass the larger of the live
    ''' and saved class counts. With the default of -1 the limit is 0, and the data members keep
    ''' whatever the previous call left.
    ''' </summary>
    Public Sub sItteCWK(ByVal cNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        wkItteC.TesuCNT = TesuCNT
        wkItteC.iNum = cNO
        wkItteC.gintClass = gintClass
        If cNO <= ExtraGint + 1 Then
            wkItteC.Class_Renamed = tClaClones(Class_Renamed(cNO))
            wkItteC1 = tINClones(InClass(cNO))
            wkItteC2 = tIN2Clones(InClass2(cNO))
        End If
    End Sub
    ''' <summary>
    ''' Records room data for the current TesuCNT. rNO = 0 or a negative value saves every room from
    ''' 1 to gintRoom, and a positive rNO saves one room, with InRoom and InRoom2 copies in ItteR1
    ''' and ItteR2 at the same index.
    ''' </summary>
    Public Sub sItteR(ByVal rNO As Integer)
        Dim i, j, k, m As Integer
        Dim wkR As ItteRoomTBL
        gintUpdateFlg = 1
        RCHGFlg3 = RCHGFlg3 + 1
        If RCHGFlg3 > 10000 Then
            RCHGFlg3 = 1
        End If
        On Error GoTo ErrItteR
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteRNUM > ItteRMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        If rNO < 0 Then rNO = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If rNO = 0 Then
                ReDim Preserve ItteR(ItteRNUM + gintRoom)
                ReDim Preserve ItteR1(ItteRNUM + gintRoom)
                ReDim Preserve ItteR2(ItteRNUM + gintRoom)
            Else
                ReDim Preserve ItteR(ItteRNUM + 1)
                ReDim Preserve ItteR1(ItteRNUM + 1)
                ReDim Preserve ItteR2(ItteRNUM + 1)
            End If
            ' Unlike sItteC, this scans the whole array after resizing, so each call costs time in
            ' proportion to the total history length, not just the new slots.
            For j = 0 To ItteR.Length - 1
                If ItteR(j).Room.iOPT.iNM Is Nothing Then
                    ItteR(j).Initialize()
                End If
                If ItteR1(j).DDHH Is Nothing Then
                    ItteR1(j).Initialize()
                End If
                If ItteR2(j).DDHH Is Nothing Then
                    ItteR2(j).Initialize()
                End If
            Next j
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If rNO = 0 Then
            For j = 1 To gintRoom
                ItteRNUM = ItteRNUM + 1
                ItteR(ItteRNUM).TesuCNT = TesuCNT
                ItteR(ItteRNUM).gintRoom = gintRoom
                '<VBPorting 1.09> Conversion maximum:  10 
                '<VBPorting 1.03> Conversion maximum:  10 
                ItteR(ItteRNUM).iNum = j
                ItteR(ItteRNUM).Room = tClaClones(Room(j))
                ItteR1(ItteRNUM) = tINClones(InRoom(j))
                ItteR2(ItteRNUM) = tIN2Clones(InRoom2(j))
            Next j
        Else
            '<VBPorting 1.09> Conversion maximum:  10 
            '<VBPorting 1.03> Conversion maximum:  10 
            ItteRNUM = ItteRNUM + 1
            ItteR(ItteRNUM).TesuCNT = TesuCNT
            ItteR(ItteRNUM).gintRoom = gintRoom
            ItteR(ItteRNUM).iNum = rNO
            ' A room number above gintRoom records only the header fields.
            If rNO <= gintRoom Then
                ItteR(ItteRNUM).Room = tClaClones(Room(rNO))
                ItteR1(ItteRNUM) = tINClones(InRoom(rNO))
                ItteR2(ItteRNUM) = tIN2Clones(InRoom2(rNO))
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteR:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live room rNO into wkItteR, wkItteR1 and wkItteR2 before a swap. The data is copied
    ''' only when rNO is at most ExtraGint + 1, using the same rule as sItteCWK.
    ''' </summary>
    Public Sub sItteRWK(ByVal rNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        wkItteR.TesuCNT = TesuCNT
        wkItteR.gintRoom = gintRoom
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        wkItteR.iNum = rNO
        If rNO <= ExtraGint + 1 Then
            wkItteR.Room = tClaClones(Room(rNO))
            wkItteR1 = tINClones(InRoom(rNO))
            wkItteR2 = tIN2Clones(InRoom2(rNO))
        End If
    End Sub
    ''' <summary>
    ''' Records lesson data for the current TesuCNT. lNO = 0 or a negative value saves every lesson
    ''' up to gintLesson, and a positive lNO saves one, with InLesson and InLesson2 copies in ItteL1
    ''' and ItteL2.
    ''' </summary>
    Public Sub sItteL(ByVal lNO As Integer)
        Dim i, j, k, m As Integer
        Dim wkL As ItteLessonTBL
        gintUpdateFlg = 1
        LCHGFlg3 = LCHGFlg3 + 1
        If LCHGFlg3 > 10000 Then
            LCHGFlg3 = 1
        End If
        On Error GoTo ErrItteL
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteLNUM > ItteLMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        If lNO < 0 Then lNO = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If lNO = 0 Then
                ReDim Preserve ItteL(ItteLNUM + gintLesson)
                ReDim Preserve ItteL1(ItteLNUM + gintLesson)
                ReDim Preserve ItteL2(ItteLNUM + gintLesson)
            Else
                ReDim Preserve ItteL(ItteLNUM + 1)
                ReDim Preserve ItteL1(ItteLNUM + 1)
                ReDim Preserve ItteL2(ItteLNUM + 1)
            End If
            For j = 0 To ItteL.Length - 1
                If ItteL(j).Lesson.iOPT.iNM Is Nothing Then
                    ItteL(j).Initialize()
                End If
                If ItteL1(j).DDHH Is Nothing Then
                    ItteL1(j).Initialize()
                End If
                If ItteL2(j).DDHH Is Nothing Then
                    ItteL2(j).Initialize()
                End If
            Next j
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If lNO = 0 Then
            For j = 1 To gintLesson
                ItteLNUM = ItteLNUM + 1
                ItteL(ItteLNUM).TesuCNT = TesuCNT
                ItteL(ItteLNUM).gintLesson = gintLesson
                '<VBPorting 1.09> Conversion maximum:  10 
                '<VBPorting 1.03> Conversion maximum:  10 
                ItteL(ItteLNUM).iNum = j
                ItteL(ItteLNUM).Lesson = Lesson(j).Clones()
                ItteL1(ItteLNUM) = tINClones(InLesson(j))
                ItteL2(ItteLNUM) = tIN2Clones(InLesson2(j))
            Next j
        Else
            '<VBPorting 1.09> Conversion maximum:  10 
            '<VBPorting 1.03> Conversion maximum:  10 
            ItteLNUM = ItteLNUM + 1
            ItteL(ItteLNUM).TesuCNT = TesuCNT
            ItteL(ItteLNUM).gintLesson = gintLesson
            ItteL(ItteLNUM).iNum = lNO
            ' A lesson number above gintLesson records only the header fields.
            If lNO <= gintLesson Then
                ItteL(ItteLNUM).Lesson = tLesClones(Lesson(lNO))
                ItteL1(ItteLNUM) = tINClones(InLesson(lNO))
                ItteL2(ItteLNUM) = tIN2Clones(InLesson2(lNO))
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteL:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live lesson lNO into wkItteL, wkItteL1 and wkItteL2 before a swap. The data is
    ''' copied only when lNO is at most ExtraGint + 1.
    ''' </summary>
    Public Sub sItteLWK(ByVal lNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        wkItteL.TesuCNT = TesuCNT
        wkItteL.gintLesson = gintLesson
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        wkItteL.iNum = lNO
        If lNO <= ExtraGint + 1 Then
            wkItteL.Lesson = tLesClones(Lesson(lNO))
            wkItteL1 = tINClones(InLesson(lNO))
            wkItteL2 = tIN2Clones(InLesson2(lNO))
        End If
    End Sub
    ''' <summary>
    ''' Records teacher data for the current TesuCNT. tNO = 0 or a negative value saves every
    ''' teacher up to gintTeach, and a positive tNO saves one, with InTeach and InTeach2 copies in
    ''' ItteT1 and ItteT2.
    ''' </summary>
    Public Sub sItteT(ByVal tNO As Integer)
        Dim i, j, k, m As Integer
        Dim wkT As ItteTeachTBL
        gintUpdateFlg = 1
        TCHGFlg3 = TCHGFlg3 + 1
        If TCHGFlg3 > 10000 Then
            TCHGFlg3 = 1
        End If
        On Error GoTo ErrItteT
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteTNUM > ItteTMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        If tNO < 0 Then tNO = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If tNO = 0 Then
                ReDim Preserve ItteT(ItteTNUM + gintTeach)
                ReDim Preserve ItteT1(ItteTNUM + gintTeach)
                ReDim Preserve ItteT2(ItteTNUM + gintTeach)
            Else
                ReDim Preserve ItteT(ItteTNUM + 1)
                ReDim Preserve ItteT1(ItteTNUM + 1)
                ReDim Preserve ItteT2(ItteTNUM + 1)
            End If
            For j = 0 To ItteT.Length - 1
                If ItteT(j).Teach.iOPT.iNM Is Nothing Then
                    ItteT(j).Initialize()
                End If
                If ItteT1(j).DDHH Is Nothing Then
                    ItteT1(j).Initialize()
                End If
                If ItteT2(j).DDHH Is Nothing Then
                    ItteT2(j).Initialize()
                End If
            Next j
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If tNO = 0 Then
            For j = 1 To gintTeach
                ItteTNUM = ItteTNUM + 1
                ItteT(ItteTNUM).TesuCNT = TesuCNT
                ItteT(ItteTNUM).gintTeach = gintTeach
                '<VBPorting 1.09> Conversion maximum:  10 
                '<VBPorting 1.03> Conversion maximum:  10 
                ItteT(ItteTNUM).iNum = j
                ItteT(ItteTNUM).Teach = Teach(j).Clones()
                ItteT1(ItteTNUM) = tINClones(InTeach(j))
                ItteT2(ItteTNUM) = tIN2Clones(InTeach2(j))
            Next j
        Else
            '<VBPorting 1.09> Conversion maximum:  10 
            '<VBPorting 1.03> Conversion maximum:  10 
            ItteTNUM = ItteTNUM + 1
            ItteT(ItteTNUM).TesuCNT = TesuCNT
            ItteT(ItteTNUM).gintTeach = gintTeach
            ItteT(ItteTNUM).iNum = tNO
            ' A teacher number above gintTeach records only the header fields.
            If tNO <= gintTeach Then
                ItteT(ItteTNUM).Teach = Teach(tNO).Clones()
                ItteT1(ItteTNUM) = tINClones(InTeach(tNO))
                ItteT2(ItteTNUM) = tIN2Clones(InTeach2(tNO))
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteT:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live teacher tNO before a swap. The two tIN scratch copies are reset first, so when
    ''' tNO is past the limit, the swap stores initialized data rather than the previous capture.
    ''' wkItteT.Teach is not reset.
    ''' </summary>
    Public Sub sItteTWK(ByVal tNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        wkItteT1.Initialize()
        wkItteT2.Initialize()
        wkItteT.TesuCNT = TesuCNT
        wkItteT.gintTeach = gintTeach
        '<VBPorting 1.09> Conversion maximum:  10 
        '<VBPorting 1.03> Conversion maximum:  10 
        wkItteT.iNum = tNO
        If tNO <= ExtraGint + 1 Then
            wkItteT.Teach = Teach(tNO).Clones()
            wkItteT1 = tINClones(InTeach(tNO))
            wkItteT2 = tIN2Clones(InTeach2(tNO))
        End If
    End Sub
    ''' <summary>
    ''' Records Sentaku data for the current TesuCNT. SNo = 0 or a negative value saves every entry
    ''' up to gintSJyugyo, and a positive SNo saves one. These snapshots have no parallel arrays.
    ''' </summary>
    Public Sub sItteS(ByVal SNo As Integer)
        Dim i, j, k, m As Integer
        Dim wkS As ItteSentakuTBL
        gintUpdateFlg = 1
        On Error GoTo ErrItteS
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteSNUM > ItteSMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        If SNo < 0 Then SNo = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If SNo = 0 Then
                ReDim Preserve ItteS(ItteSNUM + gintSJyugyo)
                ' The Initialize loop starts at the current top index ItteSNUM, not at the first
                ' new slot.
                For j = ItteSNUM To ItteSNUM + gintSJyugyo
                    ItteS(j).Initialize()
                Next j
            Else
                ReDim Preserve ItteS(ItteSNUM + 1)
                For j = ItteSNUM To ItteSNUM + 1
                    ItteS(j).Initialize()
                Next j
            End If
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If SNo = 0 Then
            For j = 1 To gintSJyugyo
                ItteSNUM = ItteSNUM + 1
                ItteS(ItteSNUM).TesuCNT = TesuCNT
                ItteS(ItteSNUM).gintSJyugyo = gintSJyugyo
                ItteS(ItteSNUM).iNum = j
                ItteS(ItteSNUM).Sentaku = Sentaku(j).Clones()
            Next j
        Else
            ItteSNUM = ItteSNUM + 1
            ItteS(ItteSNUM).TesuCNT = TesuCNT
            ItteS(ItteSNUM).gintSJyugyo = gintSJyugyo
            ItteS(ItteSNUM).iNum = SNo
            ' An entry number above gintSJyugyo records only the header fields.
            If SNo <= gintSJyugyo Then
                ItteS(ItteSNUM).Sentaku = Sentaku(SNo).Clones()
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteS:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live Sentaku entry SNo into a fresh one-element wkItteS. Because the array is
    ''' rebuilt and initialized on every call, skipped data is always empty rather than left over
    ''' from the previous call.
    ''' </summary>
    Public Sub sItteSWK(ByVal SNo As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        ReDim wkItteS(0)
        wkItteS(0).Initialize()
        wkItteS(0).TesuCNT = TesuCNT
        wkItteS(0).gintSJyugyo = gintSJyugyo
        wkItteS(0).iNum = SNo
        If SNo <= ExtraGint + 1 Then
            wkItteS(0).Sentaku = Sentaku(SNo).Clones()
        End If
    End Sub
    ''' <summary>
    ''' Records JUGYO data for the current TesuCNT. JNO = 0 or a negative value saves every entry up
    ''' to gintJyugyo, and a positive JNO saves one. The allocation, retry and forward-history reset
    ''' pattern is the same as in the other recorders.
    ''' </summary>
    Public Sub sItteJ(ByVal JNO As Integer)
        Dim i, j, k, m As Integer
        Dim wkJ As ItteJugyoTBL
        '一手戻し記憶領域への代入
        gintUpdateFlg = 1
        On Error GoTo ErrItteJ
        If gintItteFLG = 0 Or gintModeFLG = 1 Then
            Exit Sub
        End If
        If gintItteFLG = 2 Then
            If GBoolCancelCLEAR = False Then
                If ItteJNUM > ItteJMAX Then
                    Call sItteCLEAR()
                End If
            End If
        End If
        If JNO < 0 Then JNO = 0
        '一手戻し記憶領域への代入
        ItteCountMAX = ItteCount
        TesuCNTMAX = TesuCNT
        Do
            i = 0
            If JNO = 0 Then
                ReDim Preserve ItteJ(ItteJNUM + gintJyugyo)
                ' Only slots from the current top upward are checked, and only those with a
                ' Nothing inner array are initialized, so existing entries are left intact.
                For j = ItteJNUM To ItteJNUM + gintJyugyo
                    If ItteJ(j).JUGYO.iOPT.iNM Is Nothing Then
                        ItteJ(j).Initialize()
                    End If
                Next j
            Else
                ReDim Preserve ItteJ(ItteJNUM + 1)
                For j = ItteJNUM To ItteJNUM + 1
                    If ItteJ(j).JUGYO.iOPT.iNM Is Nothing Then
                        ItteJ(j).Initialize()
                    End If
                Next j
            End If
            If i = 1 Then
                Call sItteCLEAR()
            Else
                Exit Do
            End If
        Loop
        If JNO = 0 Then
            For j = 1 To gintJyugyo
                ItteJNUM = ItteJNUM + 1
                ItteJ(ItteJNUM).TesuCNT = TesuCNT
                ItteJ(ItteJNUM).gintJyugyo = gintJyugyo
                ItteJ(ItteJNUM).iNum = j
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(JUGYO(j))
            Next j
        Else
            ItteJNUM = ItteJNUM + 1
            ItteJ(ItteJNUM).TesuCNT = TesuCNT
            ItteJ(ItteJNUM).gintJyugyo = gintJyugyo
            ItteJ(ItteJNUM).iNum = JNO
            If JNO <= gintJyugyo Then
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(JUGYO(JNO))
            End If
        End If
        mdi2019.menuItteModosi.Enabled = True
        mdi2019.menuIttecls.Enabled = True
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        Exit Sub
ErrItteJ:
        Static retryCount As Integer
        retryCount = retryCount + 1
        If retryCount < 5 Then
            Err.Clear()
            Resume
        End If
        If mMflg = 0 Then
            Select Case MsgBox("メモリ不足で一手戻しの記憶領域が確保できません。古い手順を無効にしますか？　「いいえ」で再実行します。", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "作業領域が不足しました")
                Case MsgBoxResult.Yes
                    retryCount = 0
                    Err.Clear()
                    i = 1
                    mMflg = 1
                    Resume Next
                Case MsgBoxResult.No
                    retryCount = 0
                    Err.Clear()
                    Resume
                Case Else
                    Exit Sub
            End Select
        End If
        retryCount = 0
        Err.Clear()
        i = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Captures live JUGYO entry JNO into a fresh one-element wkItteJ. Besides the ExtraGint limit,
    ''' JNO must be above 0, so entry 0 is never read.
    ''' </summary>
    Public Sub sItteJWK(ByVal JNO As Integer, Optional ByVal ExtraGint As Integer = -1)
        Dim i As Integer
        ReDim wkItteJ(0)
        wkItteJ(0).Initialize()
        wkItteJ(0).TesuCNT = TesuCNT
        wkItteJ(0).gintJyugyo = gintJyugyo
        wkItteJ(0).iNum = JNO
        If JNO <= ExtraGint + 1 And JNO > 0 Then
            wkItteJ(0).JUGYO = tJYUGYOClones(JUGYO(JNO))
        End If
    End Sub
    ''' <summary>
    ''' Has two modes. With gintItteFLG = 0 it throws away all history and resets TesuCNT and
    ''' ItteCount to 0. Otherwise it gives up the oldest undoable step by lowering ItteCount and
    ''' compacting each table so that only entries newer than the cut-off remain. Both modes then
    ''' disable the history menus, discard forward history, and repaint.
    ''' </summary>
    Public Sub sItteCLEAR()
        Dim i, j, k As Integer
        Dim jk As Integer
        i = 0
        If gintItteFLG = 0 Then
            i = 1
            TesuCNT = 0
            '        一手戻し解除
            ItteCount = 0
            ' The arrays are rebuilt with 11 slots (0..10), and every slot is initialized so later
            ' recorders and clones never meet Nothing members.
            ReDim ItteK(10)
            ReDim ItteO(10)
            ReDim ItteC(10)
            ReDim ItteC1(10)
            ReDim ItteC2(10)
            ReDim ItteR(10)
            ReDim ItteR1(10)
            ReDim ItteR2(10)
            ReDim ItteL(10)
            ReDim ItteL1(10)
            ReDim ItteL2(10)
            ReDim ItteT(10)
            ReDim ItteT1(10)
            ReDim ItteT2(10)
            ReDim ItteJ(10)
            ReDim ItteS(10)
            For j = 0 To 10
                ItteK(j).Initialize()
                ItteO(j).Initialize()
                ItteC(j).Initialize()
                ItteC1(j).Initialize()
                ItteC2(j).Initialize()
                ItteR(j).Initialize()
                ItteR1(j).Initialize()
                ItteR2(j).Initialize()
                ItteL(j).Initialize()
                ItteL1(j).Initialize()
                ItteL2(j).Initialize()
                ItteT(j).Initialize()
                ItteT1(j).Initialize()
                ItteT2(j).Initialize()
                ItteJ(j).Initialize()
                ItteS(j).Initialize()
                '        一手戻し解除時の削除手順対応
            Next j
            ItteKNUM = 0
            ItteONUM = 0
            ItteCNUM = 0
            ItteRNUM = 0
            ItteLNUM = 0
            ItteTNUM = 0
            ItteSNUM = 0
            ItteJNUM = 0

        Else
            ' With nothing left to undo, the routine leaves before touching the menus, the maxima
            ' or the repaint.
            If ItteCount > 0 Then
                ItteCount = ItteCount - 1
                ItteCountMAX = ItteCountMAX - 1
                i = 1
            Else
                Exit Sub
            End If
            ' k is the newest step to drop. Example: TesuCNT = 4 and ItteCount = 3 become
            ' ItteCount = 2 and k = 2, so entries stamped 1 or 2 are removed and those stamped 3
            ' and 4 are kept.
            k = TesuCNT - ItteCount  '一手戻し可能なTesuCNT
            If ItteKNUM > 0 Then
                jk = 0
                ' Finds the first entry newer than k. The scan relies on entries being ordered by
                ' TesuCNT, as appending records produces. If no entry is newer, jk ends at
                ' ItteKNUM, so only the last entry is kept.
                For j = 1 To ItteKNUM
                    jk = j
                    If ItteK(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    ' Moves entries jk..ItteKNUM down to 1..ItteKNUM-jk+1 through deep copies.
                    ' Example: five entries stamped 1,1,2,3,4 with k = 2 give jk = 4, and entries
                    ' 4 and 5 move to 1 and 2.
                    For j = jk To ItteKNUM
                        ItteK(j - jk + 1) = ItteKIHONTBLClones(ItteK(j))
                    Next j
                    ' The new count is the number of entries moved, and ReDim Preserve then cuts
                    ' the array to exactly that size.
                    ItteKNUM = ItteKNUM - jk + 1
                    ReDim Preserve ItteK(ItteKNUM)
                    For j = 0 To ItteKNUM
                        If ItteK(j).gintGakko Is Nothing Then
                            ItteK(j).Initialize()
                        End If
                    Next j
                    i = 0
                End If
            End If
            If ItteONUM > 0 Then
                jk = 0
                For j = 1 To ItteONUM
                    jk = j
                    If ItteO(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteONUM
                        ItteO(j - jk + 1) = ItteOPTTBLClones(ItteO(j))
                    Next j
                    ItteONUM = ItteONUM - jk + 1
                    ReDim Preserve ItteO(ItteONUM)
                    For j = 0 To ItteONUM
                        ItteO(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteCNUM > 0 Then
                jk = 0
                For j = 1 To ItteCNUM
                    jk = j
                    If ItteC(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    ' The three parallel class arrays are moved and shrunk together so ItteC1 and
                    ' ItteC2 stay aligned with ItteC.
                    For j = jk To ItteCNUM
                        ItteC(j - jk + 1) = ItteClassTBLClones(ItteC(j))
                        ItteC1(j - jk + 1) = tINClones(ItteC1(j))
                        ItteC2(j - jk + 1) = tIN2Clones(ItteC2(j))
                    Next j
                    ItteCNUM = ItteCNUM - jk + 1
                    ReDim Preserve ItteC(ItteCNUM)
                    ReDim Preserve ItteC1(ItteCNUM)
                    ReDim Preserve ItteC2(ItteCNUM)
                    For j = 0 To ItteCNUM
                        ItteC(j).Initialize()
                        ItteC1(j).Initialize()
                        ItteC2(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteRNUM > 0 Then
                jk = 0
                For j = 1 To ItteRNUM
                    jk = j
                    If ItteR(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteRNUM
                        ItteR(j - jk + 1) = ItteRoomTBLClones(ItteR(j))
                        ItteR1(j - jk + 1) = tINClones(ItteR1(j))
                        ItteR2(j - jk + 1) = tIN2Clones(ItteR2(j))
                    Next j
                    ItteRNUM = ItteRNUM - jk + 1
                    ReDim Preserve ItteR(ItteRNUM)
                    ReDim Preserve ItteR1(ItteRNUM)
                    ReDim Preserve ItteR2(ItteRNUM)
                    For j = 0 To ItteRNUM
                        ItteR(j).Initialize()
                        ItteR1(j).Initialize()
                        ItteR2(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteLNUM > 0 Then
                jk = 0
                For j = 1 To ItteLNUM
                    jk = j
                    If ItteL(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteLNUM
                        ItteL(j - jk + 1) = ItteLessonTBLClones(ItteL(j))
                        ItteL1(j - jk + 1) = tINClones(ItteL1(j))
                        ItteL2(j - jk + 1) = tIN2Clones(ItteL2(j))
                    Next j
                    ItteLNUM = ItteLNUM - jk + 1
                    ReDim Preserve ItteL(ItteLNUM)
                    ReDim Preserve ItteL1(ItteLNUM)
                    ReDim Preserve ItteL2(ItteLNUM)
                    For j = 0 To ItteLNUM
                        ItteL(j).Initialize()
                        ItteL1(j).Initialize()
                        ItteL2(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteTNUM > 0 Then
                jk = 0
                For j = 1 To ItteTNUM
                    jk = j
                    If ItteT(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteTNUM
                        ItteT(j - jk + 1) = ItteTeachTBLClones(ItteT(j))
                        ItteT1(j - jk + 1) = tINClones(ItteT1(j))
                        ItteT2(j - jk + 1) = tIN2Clones(ItteT2(j))
                    Next j
                    ItteTNUM = ItteTNUM - jk + 1
                    ReDim Preserve ItteT(ItteTNUM)
                    ReDim Preserve ItteT1(ItteTNUM)
                    ReDim Preserve ItteT2(ItteTNUM)
                    For j = 0 To ItteTNUM
                        ItteT(j).Initialize()
                        ItteT1(j).Initialize()
                        ItteT2(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteSNUM > 0 Then
                jk = 0
                For j = 1 To ItteSNUM
                    jk = j
                    If ItteS(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteSNUM
                        ItteS(j - jk + 1) = ItteSentakuTBLClones(ItteS(j))
                    Next j
                    ItteSNUM = ItteSNUM - jk + 1
                    ReDim Preserve ItteS(ItteSNUM)
                    For j = 0 To ItteSNUM
                        ItteS(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
            If ItteJNUM > 0 Then
                jk = 0
                For j = 1 To ItteJNUM
                    jk = j
                    If ItteJ(j).TesuCNT > k Then
                        Exit For
                    End If
                Next j
                If jk > 0 Then
                    For j = jk To ItteJNUM
                        ItteJ(j - jk + 1) = ItteJugyoTBLClones(ItteJ(j))
                    Next j
                    ItteJNUM = ItteJNUM - jk + 1
                    ReDim Preserve ItteJ(ItteJNUM)
                    For j = 0 To ItteJNUM
                        ItteJ(j).Initialize()
                    Next j
                    i = 0
                End If
            End If
        End If
        If i = 0 Then
            mdi2019.menuItteModosi.Enabled = True
        Else
            mdi2019.menuItteModosi.Enabled = False
        End If
        mdi2019.menuItteModosi.Enabled = False
        mdi2019.menuIttecls.Enabled = False
        '一手戻し最大数の更新
        TesuCNTMAX = TesuCNT
        ItteCountMAX = ItteCount
        ItteKNUMAX = ItteKNUM
        ItteONUMAX = ItteONUM
        ItteCNUMAX = ItteCNUM
        ItteRNUMAX = ItteRNUM
        ItteLNUMAX = ItteLNUM
        ItteTNUMAX = ItteTNUM
        ItteSNUMAX = ItteSNUM
        ItteJNUMAX = ItteJNUM
        ' Collects garbage around the repaint, which follows the large array rebuilds and copies
        ' above.
        System.GC.Collect()
        sfrmPaintALL()
        System.GC.Collect()
    End Sub
    ''' <summary>
    ''' Undoes the current step. For each table in turn it walks down from the newest entry while
    ''' the entry's TesuCNT equals the current one. At each entry it captures the live item, puts
    ''' the saved copy into the live data, and stores the captured copy back in the slot, so the
    ''' slot then holds the post-step state for redo. At the end TesuCNT drops by one and the
    ''' screens are rebuilt.
    ''' </summary>
    Public Sub sItteModosi()
        Dim i, j, k, m, u, s1, d, h, j1, k1 As Integer
        Dim wRoomNUM As Integer
        Dim uMAX As Integer
        Dim uVAL As Integer
        Dim iflg As Integer
        Dim SENTFG As Integer
        Dim CHGFG As Integer
        Dim CountFg As Boolean = False
        Dim wkRMAX As Integer
        wkRMAX = gintRoom - k1
        wRoomNUM = 1
        s1 = 0
        ' Nothing happens when history is off or there is no step left to undo.
        If gintItteFLG = 0 Or ItteCount = 0 Then
            Exit Sub
        End If
        ' BackFLG stays 1 for the whole restore and is set back to 0 at the end.
        BackFLG = 1
        '一手戻し実行
        ItteCount = ItteCount - 1
        '    基本条件表の一手戻し
        If ItteKNUM > 0 Then
            ' The walk stops at the first entry of an older step. Slot 0 keeps TesuCNT 0, so it
            ' ends the walk whenever TesuCNT is above 0.
            Do While TesuCNT = ItteK(ItteKNUM).TesuCNT And ItteKNUM >= 0
                ' The live values are captured before they are overwritten. Storing them back into
                ' the slot afterwards is what lets sItteModosiUndo swap them in again.
                sItteKWK()
                gintGakko(0) = ItteK(ItteKNUM).gintGakko(0)
                gintGakko(1) = ItteK(ItteKNUM).gintGakko(1)
                gintGakko(2) = ItteK(ItteKNUM).gintGakko(2)
                gintGakko(3) = ItteK(ItteKNUM).gintGakko(3)
                gintGakko(4) = ItteK(ItteKNUM).gintGakko(4)
                gintGakko(5) = ItteK(ItteKNUM).gintGakko(5)
                gintGakko(6) = ItteK(ItteKNUM).gintGakko(6)
                gstrGName = ItteK(ItteKNUM).gstrGName
                gintHiruyasumi = ItteK(ItteKNUM).gintHiruyasumi
                gstrJName = ItteK(ItteKNUM).gstrJName
                gintDay = ItteK(ItteKNUM).gintDay
                gstrDay(0) = ItteK(ItteKNUM).gstrDay(0)
                gstrDay(1) = ItteK(ItteKNUM).gstrDay(1)
                gstrDay(2) = ItteK(ItteKNUM).gstrDay(2)
                gstrDay(3) = ItteK(ItteKNUM).gstrDay(3)
                gstrDay(4) = ItteK(ItteKNUM).gstrDay(4)
                gstrDay(5) = ItteK(ItteKNUM).gstrDay(5)
                gstrDay(6) = ItteK(ItteKNUM).gstrDay(6)
                gstrDay(7) = ItteK(ItteKNUM).gstrDay(7)
                gstrDay(8) = ItteK(ItteKNUM).gstrDay(8)
                gstrDay(9) = ItteK(ItteKNUM).gstrDay(9)
                gstrDay(10) = ItteK(ItteKNUM).gstrDay(10)
                gstrDay(11) = ItteK(ItteKNUM).gstrDay(11)
                gstrDay(12) = ItteK(ItteKNUM).gstrDay(12)
                gstrDay(13) = ItteK(ItteKNUM).gstrDay(13)
                gstrDay(14) = ItteK(ItteKNUM).gstrDay(14)
                gintHour = ItteK(ItteKNUM).gintHour
                gstrHour(0) = ItteK(ItteKNUM).gstrHour(0)
                gstrHour(1) = ItteK(ItteKNUM).gstrHour(1)
                gstrHour(2) = ItteK(ItteKNUM).gstrHour(2)
                gstrHour(3) = ItteK(ItteKNUM).gstrHour(3)
                gstrHour(4) = ItteK(ItteKNUM).gstrHour(4)
                gstrHour(5) = ItteK(ItteKNUM).gstrHour(5)
                gstrHour(6) = ItteK(ItteKNUM).gstrHour(6)
                gstrHour(7) = ItteK(ItteKNUM).gstrHour(7)
                gstrHour(8) = ItteK(ItteKNUM).gstrHour(8)
                gstrHour(9) = ItteK(ItteKNUM).gstrHour(9)
                gstrHour(10) = ItteK(ItteKNUM).gstrHour(10)
                gstrHour(11) = ItteK(ItteKNUM).gstrHour(11)
                gstrHour(12) = ItteK(ItteKNUM).gstrHour(12)
                gstrHour(13) = ItteK(ItteKNUM).gstrHour(13)
                gstrHour(14) = ItteK(ItteKNUM).gstrHour(14)
                gstrHour(15) = ItteK(ItteKNUM).gstrHour(15)
                gstrHour(16) = ItteK(ItteKNUM).gstrHour(16)
                gintMAX = ItteK(ItteKNUM).gintMAX
                gintKihon.iNM = CType(ItteK(ItteKNUM).gintKihon.iNM.Clone, Integer(,))
                ' The deep copy is needed because wkItteK's arrays are reused by the next sItteKWK
                ' call.
                ItteK(ItteKNUM) = ItteKIHONTBLClones(wkItteK)
                ItteKNUM = ItteKNUM - 1
            Loop
        End If
        '    オプション条件の一手戻し
        If ItteONUM > 0 Then
            Do While TesuCNT = ItteO(ItteONUM).TesuCNT And ItteONUM >= 0
                sItteOWK()
                gintOPTKamMAX = ItteO(ItteONUM).gintOPTKamMAX
                gintOPTKam = CType(ItteO(ItteONUM).gintOPTKam.Clone, Integer(,))
                gintSIKO = ItteO(ItteONUM).gintSIKO
                gintABC = ItteO(ItteONUM).gintABC
                gintONAJI = ItteO(ItteONUM).gintONAJI
                prin.gintOBIFLG = ItteO(ItteONUM).gintOBIFLG
                gintOPTMAX = ItteO(ItteONUM).gintOPTMAX
                gintOPTREN = ItteO(ItteONUM).gintOPTREN
                gintOPTRENBRK = ItteO(ItteONUM).gintOPTRENBRK
                gintOPTDBLV = ItteO(ItteONUM).gintOPTDBLV
                gintOPTGOZEN = ItteO(ItteONUM).gintOPTGOZEN
                gintOPTYOKO = ItteO(ItteONUM).gintOPTYOKO
                gintTCLSRen = ItteO(ItteONUM).gintTCLSRen
                gintMASK = ItteO(ItteONUM).gintOPTMASK
                ItteO(ItteONUM) = ItteOPTTBLClones(wkItteO)
                ItteONUM = ItteONUM - 1
            Loop
        End If
        iflg = 0
        ' Keeps a spare slot above gintClass. sItteCWK allows class numbers up to its limit + 1,
        ' and this makes that index land inside Class_Renamed.
        ReDim Preserve Class_Renamed(gintClass + 1)
        InitTbClass(Class_Renamed)
        '    クラス情報の一手戻し
        If ItteCNUM > 0 Then
            ' The class change counter is advanced once per undo that has class history, whether
            ' or not the current step touched classes.
            CCHGFlg3 = CCHGFlg3 + 1
            If CCHGFlg3 > 10000 Then
                CCHGFlg3 = 1
            End If
            ' Handles a step that raised the class count. When the newest entry is from this step
            ' and the live count is larger than the saved one, entries for the added classes are
            ' inserted, holding their current data, so a later forward walk can bring those
            ' classes back.
            If TesuCNT = ItteC(ItteCNUM).TesuCNT And gintClass > ItteC(ItteCNUM).gintClass Then
                Dim andVal, kVal As Integer
                If ItteCNUM + 1 < ItteC.Length Then
                    ' Entries above are moved only when the next slot belongs to another step. The
                    ' move runs from the top down so no entry is overwritten before it is copied.
                    ' Example: a saved count of 3 and a live count of 5 give a shift of 2.
                    If ItteC(ItteCNUM).TesuCNT <> ItteC(ItteCNUM + 1).TesuCNT Then
                        ReDim Preserve ItteC(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                        ReDim Preserve ItteC1(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                        ReDim Preserve ItteC2(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                        For j = ItteCNUMAX To ItteCNUM Step -1
                            ItteC(j + gintClass - ItteC(ItteCNUM).gintClass).iNum = ItteC(j).iNum
                            ItteC(j + gintClass - ItteC(ItteCNUM).gintClass).gintClass = ItteC(j).gintClass
                            ItteC(j + gintClass - ItteC(ItteCNUM).gintClass).TesuCNT = ItteC(j).TesuCNT
                            ItteC(j + gintClass - ItteC(ItteCNUM).gintClass).Class_Renamed = ItteC(j).Class_Renamed.Clones()
                            ItteC1(j + gintClass - ItteC(ItteCNUM).gintClass) = ItteC1(j).Clones()
                            ItteC2(j + gintClass - ItteC(ItteCNUM).gintClass) = ItteC2(j).Clones()
                        Next j
                    End If
                Else
                    ReDim Preserve ItteC(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                    ReDim Preserve ItteC1(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                    ReDim Preserve ItteC2(ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass)
                End If
                ' Writes the extra classes (saved count + 1 up to the live count) right after
                ' ItteCNUM, stamped with the current TesuCNT and the live count. ItteCNUM is not
                ' advanced, so the downward walk below does not touch them.
                andVal = ItteCNUM
                kVal = ItteC(ItteCNUM).gintClass + 1
                For j = kVal To gintClass
                    andVal += 1
                    ItteC(andVal).iNum = j
                    ItteC(andVal).gintClass = gintClass
                    ItteC(andVal).TesuCNT = TesuCNT
                    ItteC(andVal).Class_Renamed = Class_Renamed(j).Clones()
                    ItteC1(andVal) = InClass(j).Clones()
                    ItteC2(andVal) = InClass2(j).Clones()
                Next j
                ' The test holds whenever the live count exceeds the saved one, so ItteCNUMAX
                ' grows by exactly the number of inserted entries and the forward walk can reach
                ' them.
                If ItteCNUMAX < ItteCNUMAX + gintClass - ItteC(ItteCNUM).gintClass Then
                    ItteCNUMAX += gintClass - ItteC(ItteCNUM).gintClass
                End If
            End If
            Do While TesuCNT = ItteC(ItteCNUM).TesuCNT And ItteCNUM >= 0
                CountFg = True
                CHGFG = 0
                ' When the saved count is larger than the live one, the live class arrays are
                ' grown to that count first so index j exists. k1 is the count to restore.
                If gintClass < ItteC(ItteCNUM).gintClass Then
                    k1 = ItteC(ItteCNUM).gintClass
                    j = ItteC(ItteCNUM).iNum
                    uVAL = ItteC(ItteCNUM).gintClass
                    ReDim Preserve Class_Renamed(k1)
                    InitTbClass(Class_Renamed)
                    ReDim Preserve InClass(k1)
                    InitTbIN(InClass)
                    ReDim Preserve InClass2(k1)
                    InitTbIN2(InClass2)
                Else
                    uVAL = gintClass
                    k1 = ItteC(ItteCNUM).gintClass
                    j = ItteC(ItteCNUM).iNum
                End If
                ' uVAL is the larger of the two counts, so sItteCWK captures live class j whenever
                ' j is at most that count + 1.
                sItteCWK(j, uVAL)
                CHGFG = Class_Renamed(j).intNum
                ' The live iLock value is kept across the swap. Only the rest of the class data
                ' comes from history.
                SENTFG = Class_Renamed(j).iLock
                Class_Renamed(j) = tClaClones(ItteC(ItteCNUM).Class_Renamed)
                Class_Renamed(j).iLock = SENTFG
                InClass(j) = tINClones(ItteC1(ItteCNUM))
                InClass2(j) = tIN2Clones(ItteC2(ItteCNUM))
                ' The slot keeps its TesuCNT and iNum. Only the count and the data are exchanged,
                ' so redo finds it again under the same step.
                ItteC(ItteCNUM).gintClass = wkItteC.gintClass
                ItteC(ItteCNUM).Class_Renamed = tClaClones(wkItteC.Class_Renamed)
                ItteC1(ItteCNUM) = tINClones(wkItteC1)
                ItteC2(ItteCNUM) = tIN2Clones(wkItteC2)
                ItteCNUM = ItteCNUM - 1
            Loop
            ' gintClass takes the saved count of the last entry processed, which is the
            ' lowest-index entry of the step.
            If CountFg Then
                gintClass = k1
            End If
            CountFg = False
        End If
        wRoomNUM = 0
        '    室内表の一手戻し
        If ItteRNUM > 0 Then
            RCHGFlg3 = RCHGFlg3 + 1
            If RCHGFlg3 > 10000 Then
                RCHGFlg3 = 1
            End If
            ' Same insertion of extra entries for rooms when the step raised gintRoom, so the
            ' rooms beyond the saved count can be restored by a later forward walk.
            If TesuCNT = ItteR(ItteRNUM).TesuCNT And gintRoom > ItteR(ItteRNUM).gintRoom Then
                Dim andVal, kVal As Integer
                If ItteRNUM + 1 < ItteR.Length Then
                    If ItteR(ItteRNUM).TesuCNT <> ItteR(ItteRNUM + 1).TesuCNT Then
                        ReDim Preserve ItteR(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                        ReDim Preserve ItteR1(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                        ReDim Preserve ItteR2(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                        For j = ItteRNUMAX To ItteRNUM Step -1
                            ItteR(j + gintRoom - ItteR(ItteRNUM).gintRoom).iNum = ItteR(j).iNum
                            ItteR(j + gintRoom - ItteR(ItteRNUM).gintRoom).gintRoom = ItteR(j).gintRoom
                            ItteR(j + gintRoom - ItteR(ItteRNUM).gintRoom).TesuCNT = ItteR(j).TesuCNT
                            ItteR(j + gintRoom - ItteR(ItteRNUM).gintRoom).Room = ItteR(j).Room.Clones()
                            ItteR1(j + gintRoom - ItteR(ItteRNUM).gintRoom) = ItteR1(j).Clones()
                            ItteR2(j + gintRoom - ItteR(ItteRNUM).gintRoom) = ItteR2(j).Clones()
                        Next j
                    End If
                Else
                    ReDim Preserve ItteR(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                    ReDim Preserve ItteR1(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                    ReDim Preserve ItteR2(ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom)
                End If
                andVal = ItteRNUM
                kVal = ItteR(ItteRNUM).gintRoom + 1
                For j = kVal To gintRoom
                    andVal += 1
                    ItteR(andVal).iNum = j
                    ItteR(andVal).gintRoom = gintRoom
                    ItteR(andVal).TesuCNT = TesuCNT
                    ItteR(andVal).Room = Room(j).Clones()
                    ItteR1(andVal) = InRoom(j).Clones
                    ItteR2(andVal) = InRoom2(j).Clones
                Next j
                If ItteRNUMAX < ItteRNUMAX + gintRoom - ItteR(ItteRNUM).gintRoom Then
                    ItteRNUMAX += gintRoom - ItteR(ItteRNUM).gintRoom
                End If
            End If
            Do While TesuCNT = ItteR(ItteRNUM).TesuCNT And ItteRNUM >= 0
                CountFg = True
                CHGFG = 0
                ' The live room arrays are grown to the saved count + 1 before the swap when that
                ' count is larger than gintRoom.
                If gintRoom < ItteR(ItteRNUM).gintRoom Then
                    k1 = ItteR(ItteRNUM).gintRoom
                    uVAL = ItteR(ItteRNUM).gintRoom
                    j = ItteR(ItteRNUM).iNum
                    ReDim Preserve Room(k1 + 1)
                    InitTbClass(Room)
                    ReDim Preserve InRoom(k1 + 1)
                    ReDim Preserve InRoom2(k1 + 1)
                    InitTbINand2(InRoom, InRoom2)
                Else
                    uVAL = gintRoom
                    k1 = ItteR(ItteRNUM).gintRoom
                    j = ItteR(ItteRNUM).iNum
                End If
                ' The room is captured, restored with its live iLock kept, and the captured copy
                ' is stored back into the slot.
                sItteRWK(j, uVAL)
                CHGFG = Room(j).intNum
                SENTFG = Room(j).iLock
                Room(j) = tClaClones(ItteR(ItteRNUM).Room)
                Room(j).iLock = SENTFG
                InRoom(j) = tINClones(ItteR1(ItteRNUM))
                InRoom2(j) = tIN2Clones(ItteR2(ItteRNUM))
                ItteR(ItteRNUM).gintRoom = wkItteR.gintRoom
                ItteR(ItteRNUM).Room = tClaClones(wkItteR.Room)
                ItteR1(ItteRNUM) = tINClones(wkItteR1)
                ItteR2(ItteRNUM) = tIN2Clones(wkItteR2)
                ItteRNUM = ItteRNUM - 1
            Loop
            ' gintRoom becomes the saved count of the lowest-index room entry of this step.
            If CountFg Then
                gintRoom = k1
            End If
            CountFg = False
        End If
        Dim wLessonNum As Integer
        wLessonNum = 0
        '    専科表の一手戻し
        If ItteLNUM > 0 Then
            LCHGFlg3 = LCHGFlg3 + 1
            If LCHGFlg3 > 10000 Then
                LCHGFlg3 = 1
            End If
            ' Same insertion of extra entries for lessons when the step raised gintLesson.
            If TesuCNT = ItteL(ItteLNUM).TesuCNT And gintLesson > ItteL(ItteLNUM).gintLesson Then
                Dim andVal, kVal As Integer
                If ItteLNUM + 1 < ItteL.Length Then
                    If ItteL(ItteLNUM).TesuCNT <> ItteL(ItteLNUM + 1).TesuCNT Then
                        ReDim Preserve ItteL(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                        ReDim Preserve ItteL1(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                        ReDim Preserve ItteL2(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                        For j = ItteLNUMAX To ItteLNUM Step -1
                            ItteL(j + gintLesson - ItteL(ItteLNUM).gintLesson).iNum = ItteL(j).iNum
                            ItteL(j + gintLesson - ItteL(ItteLNUM).gintLesson).gintLesson = ItteL(j).gintLesson
                            ItteL(j + gintLesson - ItteL(ItteLNUM).gintLesson).TesuCNT = ItteL(j).TesuCNT
                            ItteL(j + gintLesson - ItteL(ItteLNUM).gintLesson).Lesson = ItteL(j).Lesson.Clones()
                            ItteL1(j + gintLesson - ItteL(ItteLNUM).gintLesson) = ItteL1(j).Clones
                            ItteL2(j + gintLesson - ItteL(ItteLNUM).gintLesson) = ItteL2(j).Clones
                        Next j
                    End If
                Else
                    ReDim Preserve ItteL(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                    ReDim Preserve ItteL1(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                    ReDim Preserve ItteL2(ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson)
                End If
                andVal = ItteLNUM
                kVal = ItteL(ItteLNUM).gintLesson + 1
                For j = kVal To gintLesson
                    andVal += 1
                    ItteL(andVal).iNum = j
                    ItteL(andVal).gintLesson = gintLesson
                    ItteL(andVal).TesuCNT = TesuCNT
                    ItteL(andVal).Lesson = Lesson(j).Clones()
                    ItteL1(andVal) = InLesson(j).Clones()
                    ItteL2(andVal) = InLesson2(j).Clones()
                Next j
                If ItteLNUMAX < ItteLNUMAX + gintLesson - ItteL(ItteLNUM).gintLesson Then
                    ItteLNUMAX += gintLesson - ItteL(ItteLNUM).gintLesson
                End If
            End If
            Do While TesuCNT = ItteL(ItteLNUM).TesuCNT And ItteLNUM >= 0
                CountFg = True
                CHGFG = 0
                ' The live lesson arrays are grown to the saved count + 1 when that count is
                ' larger than gintLesson.
                If gintLesson < ItteL(ItteLNUM).gintLesson Then
                    k1 = ItteL(ItteLNUM).gintLesson
                    uVAL = ItteL(ItteLNUM).gintLesson
                    j = ItteL(ItteLNUM).iNum
                    ReDim Preserve Lesson(k1 + 1)
                    InitTbLesson(Lesson)
                    ReDim Preserve InLesson(k1 + 1)
                    InitTbIN(InLesson)
                    ReDim Preserve InLesson2(k1 + 1)
                    InitTbINand2(InLesson, InLesson2)
                Else
                    uVAL = gintLesson
                    k1 = ItteL(ItteLNUM).gintLesson
                    j = ItteL(ItteLNUM).iNum
                End If
                ' The lesson is captured and restored, and the captured copy goes back into the
                ' slot. The live iLock is kept.
                sItteLWK(j, uVAL)
                CHGFG = Lesson(j).intNum
                SENTFG = Lesson(j).iLock
                Lesson(j) = ItteL(ItteLNUM).Lesson
                Lesson(j).iLock = SENTFG
                InLesson(j) = tINClones(ItteL1(ItteLNUM))
                InLesson2(j) = tIN2Clones(ItteL2(ItteLNUM))
                ItteL(ItteLNUM).gintLesson = wkItteL.gintLesson
                ItteL(ItteLNUM).Lesson = tLesClones(wkItteL.Lesson)
                ItteL1(ItteLNUM) = tINClones(wkItteL1)
                ItteL2(ItteLNUM) = tIN2Clones(wkItteL2)
                ItteLNUM = ItteLNUM - 1
            Loop
            ' gintLesson becomes the saved count of the lowest-index lesson entry of this step.
            If CountFg Then
                gintLesson = k1
            End If
            CountFg = False
        End If
        Dim wTeachNum As Integer
        wTeachNum = 0
        '    科担任表の一手戻し
        If ItteTNUM > 0 Then
            TCHGFlg3 = TCHGFlg3 + 1
            If TCHGFlg3 > 10000 Then
                TCHGFlg3 = 1
            End If
            ' Same insertion of extra entries for teachers when the step raised gintTeach.
            If TesuCNT = ItteT(ItteTNUM).TesuCNT And gintTeach > ItteT(ItteTNUM).gintTeach Then
                Dim andVal, kVal As Integer
                If ItteTNUM + 1 < ItteT.Length Then
                    If ItteT(ItteTNUM).TesuCNT <> ItteT(ItteTNUM + 1).TesuCNT Then
                        ReDim Preserve ItteT(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                        ReDim Preserve ItteT1(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                        ReDim Preserve ItteT2(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                        For j = ItteTNUMAX To ItteTNUM Step -1
                            ItteT(j + gintTeach - ItteT(ItteTNUM).gintTeach).iNum = ItteT(j).iNum
                            ItteT(j + gintTeach - ItteT(ItteTNUM).gintTeach).gintTeach = ItteT(j).gintTeach
                            ItteT(j + gintTeach - ItteT(ItteTNUM).gintTeach).TesuCNT = ItteT(j).TesuCNT
                            ItteT(j + gintTeach - ItteT(ItteTNUM).gintTeach).Teach = ItteT(j).Teach.Clones()
                            ItteT1(j + gintTeach - ItteT(ItteTNUM).gintTeach) = ItteT1(j).Clones()
                            ItteT2(j + gintTeach - ItteT(ItteTNUM).gintTeach) = ItteT2(j).Clones()
                        Next j
                    End If
                Else
                    ReDim Preserve ItteT(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                    ReDim Preserve ItteT1(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                    ReDim Preserve ItteT2(ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach)
                End If
                andVal = ItteTNUM
                kVal = ItteT(ItteTNUM).gintTeach + 1
                For j = kVal To gintTeach
                    andVal += 1
                    ItteT(andVal).iNum = j
                    ItteT(andVal).gintTeach = gintTeach
                    ItteT(andVal).TesuCNT = TesuCNT
                    ItteT(andVal).Teach = Teach(j).Clones()
                    ItteT1(andVal) = InTeach(j).Clones()
                    ItteT2(andVal) = InTeach2(j).Clones()
                Next j
                If ItteTNUMAX < ItteTNUMAX + gintTeach - ItteT(ItteTNUM).gintTeach Then
                    ItteTNUMAX += gintTeach - ItteT(ItteTNUM).gintTeach
                End If
            End If
            Do While TesuCNT = ItteT(ItteTNUM).TesuCNT And ItteTNUM >= 0
                CountFg = True
                CHGFG = 0
                ' The live teacher arrays are grown to the saved count + 1 when that count is
                ' larger than gintTeach.
                If gintTeach < ItteT(ItteTNUM).gintTeach Then
                    k1 = ItteT(ItteTNUM).gintTeach
                    uVAL = ItteT(ItteTNUM).gintTeach
                    j = ItteT(ItteTNUM).iNum
                    ReDim Preserve Teach(k1 + 1)
                    InitTbTeach(Teach)
                    ReDim Preserve InTeach(k1 + 1)
                    InitTbIN(InTeach)
                    ReDim Preserve InTeach2(k1 + 1)
                    InitTbIN2(InTeach2)
                Else
                    uVAL = gintTeach
                    k1 = ItteT(ItteTNUM).gintTeach
                    j = ItteT(ItteTNUM).iNum
                End If
                ' The teacher is captured and restored through Clones with the live iLock kept,
                ' and the captured copy goes back into the slot.
                sItteTWK(j, uVAL)
                CHGFG = Teach(j).intNum
                SENTFG = Teach(j).iLock
                Teach(j) = ItteT(ItteTNUM).Teach.Clones()
                Teach(j).iLock = SENTFG
                InTeach(j) = tINClones(ItteT1(ItteTNUM))
                InTeach2(j) = tIN2Clones(ItteT2(ItteTNUM))
                ItteT(ItteTNUM).gintTeach = wkItteT.gintTeach
                ItteT(ItteTNUM).Teach = wkItteT.Teach.Clones()
                ItteT1(ItteTNUM) = tINClones(wkItteT1)
                ItteT2(ItteTNUM) = tIN2Clones(wkItteT2)
                ItteTNUM = ItteTNUM - 1
            Loop
            ' gintTeach becomes the saved count of the lowest-index teacher entry of this step.
            If CountFg Then
                gintTeach = k1
            End If
            CountFg = False
        End If
        s1 = 0
        '    拡張選択授業の一手戻し
        If ItteSNUM > 0 Then
            ' Same insertion of extra entries for Sentaku when the step raised gintSJyugyo. No
            ' parallel arrays need to be moved.
            If TesuCNT = ItteS(ItteSNUM).TesuCNT And gintSJyugyo > ItteS(ItteSNUM).gintSJyugyo Then
                Dim andVal, kVal As Integer
                If ItteSNUM + 1 < ItteS.Length Then
                    If ItteS(ItteSNUM).TesuCNT <> ItteS(ItteSNUM + 1).TesuCNT Then
                        ReDim Preserve ItteS(ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo)
                        For j = ItteSNUMAX To ItteSNUM Step -1
                            ItteS(j + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).iNum = ItteS(j).iNum
                            ItteS(j + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).gintSJyugyo = ItteS(j).gintSJyugyo
                            ItteS(j + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).TesuCNT = ItteS(j).TesuCNT
                            ItteS(j + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo).Sentaku = ItteS(j).Sentaku.Clones()
                        Next j
                    End If
                Else
                    ReDim Preserve ItteS(ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo)
                End If
                andVal = ItteSNUM
                kVal = ItteS(ItteSNUM).gintSJyugyo + 1
                For j = kVal To gintSJyugyo
                    andVal += 1
                    ItteS(andVal).iNum = j
                    ItteS(andVal).gintSJyugyo = gintSJyugyo
                    ItteS(andVal).TesuCNT = TesuCNT
                    ItteS(andVal).Sentaku = Sentaku(j).Clones()
                Next j
                If ItteSNUMAX < ItteSNUMAX + gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo Then
                    ItteSNUMAX += gintSJyugyo - ItteS(ItteSNUM).gintSJyugyo
                End If
            End If
            Do While TesuCNT = ItteS(ItteSNUM).TesuCNT And ItteSNUM >= 0
                CountFg = True
                ' s1 is set to 1 when a saved count differs from the live one.
                If gintSJyugyo <> ItteS(ItteSNUM).gintSJyugyo Then
                    s1 = 1
                End If
                ' Sentaku is grown to the saved count + 2 before the swap when that count is
                ' larger than the live one.
                If gintSJyugyo < ItteS(ItteSNUM).gintSJyugyo Then
                    k1 = ItteS(ItteSNUM).gintSJyugyo
                    j = ItteS(ItteSNUM).iNum
                    uVAL = ItteS(ItteSNUM).gintSJyugyo
                    ReDim Preserve Sentaku(k1 + 2)
                    InitTbGOUDO(Sentaku)
                Else
                    uVAL = gintSJyugyo
                    k1 = ItteS(ItteSNUM).gintSJyugyo
                    j = ItteS(ItteSNUM).iNum
                End If
                ' sItteSWK rebuilds wkItteS on every call, so the slot receives either the
                ' captured entry or an empty one.
                sItteSWK(j, uVAL)
                Sentaku(j) = ItteS(ItteSNUM).Sentaku.Clones()
                ItteS(ItteSNUM).gintSJyugyo = wkItteS(0).gintSJyugyo
                ItteS(ItteSNUM).Sentaku = wkItteS(0).Sentaku.Clones()
                ItteSNUM = ItteSNUM - 1
            Loop
            ' gintSJyugyo becomes the saved count of the lowest-index Sentaku entry of this step.
            If CountFg Then
                gintSJyugyo = k1
            End If
            CountFg = False
        End If
        Dim s2 As Integer = 0
        '    授業の一手戻し
        If ItteJNUM > 0 Then
            ' Same insertion of extra entries for JUGYO when the step raised gintJyugyo.
            If TesuCNT = ItteJ(ItteJNUM).TesuCNT And gintJyugyo > ItteJ(ItteJNUM).gintJyugyo Then
                Dim andVal, kVal As Integer
                If ItteJNUM + 1 < ItteJ.Length Then
                    If ItteJ(ItteJNUM).TesuCNT <> ItteJ(ItteJNUM + 1).TesuCNT Then
                        ReDim Preserve ItteJ(ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo)
                        For j = ItteJNUMAX To ItteJNUM Step -1
                            ItteJ(j + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).iNum = ItteJ(j).iNum
                            ItteJ(j + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).gintJyugyo = ItteJ(j).gintJyugyo
                            ItteJ(j + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).TesuCNT = ItteJ(j).TesuCNT
                            ItteJ(j + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo).JUGYO = ItteJ(j).JUGYO.Clones()
                        Next j
                    End If
                Else
                    ReDim Preserve ItteJ(ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo)
                End If
                andVal = ItteJNUM
                kVal = ItteJ(ItteJNUM).gintJyugyo + 1
                For j = kVal To gintJyugyo
                    andVal += 1
                    ItteJ(andVal).iNum = j
                    ItteJ(andVal).gintJyugyo = gintJyugyo
                    ItteJ(andVal).TesuCNT = TesuCNT
                    ItteJ(andVal).JUGYO = JUGYO(j).Clones()
                Next j
                If ItteJNUMAX < ItteJNUMAX + gintJyugyo - ItteJ(ItteJNUM).gintJyugyo Then
                    ItteJNUMAX += gintJyugyo - ItteJ(ItteJNUM).gintJyugyo
                End If
            End If
            Do While TesuCNT = ItteJ(ItteJNUM).TesuCNT And ItteJNUM >= 0
                CountFg = True
                If gintJyugyo <> ItteJ(ItteJNUM).gintJyugyo Then
                    s2 = 1
                End If
                ' JUGYO is grown to the saved count + 2 before the swap when that count is larger
                ' than the live one.
                If gintJyugyo < ItteJ(ItteJNUM).gintJyugyo Then
                    k1 = ItteJ(ItteJNUM).gintJyugyo
                    j = ItteJ(ItteJNUM).iNum
                    uVAL = ItteJ(ItteJNUM).gintJyugyo
                    ReDim Preserve JUGYO(k1 + 2)
                    InitTbJYUGYO(JUGYO)
                Else
                    uVAL = gintJyugyo
                    k1 = ItteJ(ItteJNUM).gintJyugyo
                    j = ItteJ(ItteJNUM).iNum
                End If
                sItteJWK(j, uVAL)
                JUGYO(j) = tJYUGYOClones(ItteJ(ItteJNUM).JUGYO)
                ItteJ(ItteJNUM).gintJyugyo = wkItteJ(0).gintJyugyo
                ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(wkItteJ(0).JUGYO)
                '<VBPorting 1.09> Conversion maximum:  10 
                '<VBPorting 1.03> Conversion maximum:  10 
                ItteJNUM = ItteJNUM - 1
            Loop
            ' gintJyugyo becomes the saved count of the lowest-index JUGYO entry of this step.
            If CountFg Then
                gintJyugyo = k1
            End If
            CountFg = False
        End If
        ' TesuCNT is lowered only after every table is done, because each walk compares its
        ' entries with the step being undone.
        TesuCNT = TesuCNT - 1
        ' sJSSETALL(True) and sfrmPaintALL run once, after all tables have been restored.
        sJSSETALL(True)
        sfrmPaintALL()
        ' The menus are disabled once no undoable step is left. They are not re-enabled here.
        If ItteCount = 0 Or TesuCNT = 0 Then
            mdi2019.menuItteModosi.Enabled = False
            mdi2019.menuIttecls.Enabled = False
        End If
        BackFLG = 0
    End Sub
    ''' <summary>
    ''' Reapplies the step that sItteModosi last undid. It raises ItteCount and TesuCNT, then walks
    ''' each table upward from ItteXNUM toward ItteXNUMAX. Entries of older steps are skipped, and
    ''' entries equal to the new TesuCNT are swapped with the live data in the same way as the undo.
    ''' The walk stops at the first newer entry or past the maximum.
    ''' </summary>
    Public Sub sItteModosiUndo()
        Dim i, j, k, m, p, s1, s2, d, h, j1, k1, uVal As Integer
        Dim CHGFG As Integer
        Dim SENTFG As Integer
        Dim CountFG_Renamed As Boolean = False
        s1 = 0
        ' Redo needs history enabled, a recorded maximum, at least one undone step, and TesuCNT
        ' below its recorded maximum.
        If (gintItteFLG = 0 Or ItteCountMAX = 0 Or ItteCount = ItteCountMAX Or TesuCNTMAX = TesuCNT) Then
            Exit Sub
        End If
        BackFLG = 1
        '一手戻し実行
        ItteCount = ItteCount + 1
        ' TesuCNT rises only while below TesuCNTMAX, which the guard above already ensures.
        If TesuCNTMAX > TesuCNT Then
            TesuCNT = TesuCNT + 1
        End If
        '    基本条件表の一手戻し
        If ItteKNUMAX > ItteKNUM Then
            ' Example: entries 1..3 stamped 1,2,2, ItteKNUM = 1 after an undo, and TesuCNT raised
            ' to 2. Entry 1 is older and is skipped, entries 2 and 3 are swapped, ItteKNUM reaches
            ' 4, which is above the maximum of 3, and the loop exits.
            Do While TesuCNT >= ItteK(ItteKNUM).TesuCNT And ItteKNUMAX >= ItteKNUM
                If TesuCNT < ItteK(ItteKNUM).TesuCNT Then
                    ItteKNUM = ItteKNUM + 1
                    If ItteKNUMAX < ItteKNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteK(ItteKNUM).TesuCNT Then
                    sItteKWK()
                    gintGakko(0) = ItteK(ItteKNUM).gintGakko(0)
                    gintGakko(1) = ItteK(ItteKNUM).gintGakko(1)
                    gintGakko(2) = ItteK(ItteKNUM).gintGakko(2)
                    gintGakko(3) = ItteK(ItteKNUM).gintGakko(3)
                    gintGakko(4) = ItteK(ItteKNUM).gintGakko(4)
                    gintGakko(5) = ItteK(ItteKNUM).gintGakko(5)
                    gintGakko(6) = ItteK(ItteKNUM).gintGakko(6)
                    gstrGName = ItteK(ItteKNUM).gstrGName
                    gintHiruyasumi = ItteK(ItteKNUM).gintHiruyasumi
                    gstrJName = ItteK(ItteKNUM).gstrJName
                    gintDay = ItteK(ItteKNUM).gintDay
                    gstrDay(0) = ItteK(ItteKNUM).gstrDay(0)
                    gstrDay(1) = ItteK(ItteKNUM).gstrDay(1)
                    gstrDay(2) = ItteK(ItteKNUM).gstrDay(2)
                    gstrDay(3) = ItteK(ItteKNUM).gstrDay(3)
                    gstrDay(4) = ItteK(ItteKNUM).gstrDay(4)
                    gstrDay(5) = ItteK(ItteKNUM).gstrDay(5)
                    gstrDay(6) = ItteK(ItteKNUM).gstrDay(6)
                    gstrDay(7) = ItteK(ItteKNUM).gstrDay(7)
                    gstrDay(8) = ItteK(ItteKNUM).gstrDay(8)
                    gstrDay(9) = ItteK(ItteKNUM).gstrDay(9)
                    gstrDay(10) = ItteK(ItteKNUM).gstrDay(10)
                    gstrDay(11) = ItteK(ItteKNUM).gstrDay(11)
                    gstrDay(12) = ItteK(ItteKNUM).gstrDay(12)
                    gstrDay(13) = ItteK(ItteKNUM).gstrDay(13)
                    gstrDay(14) = ItteK(ItteKNUM).gstrDay(14)
                    gintHour = ItteK(ItteKNUM).gintHour
                    gstrHour(0) = ItteK(ItteKNUM).gstrHour(0)
                    gstrHour(1) = ItteK(ItteKNUM).gstrHour(1)
                    gstrHour(2) = ItteK(ItteKNUM).gstrHour(2)
                    gstrHour(3) = ItteK(ItteKNUM).gstrHour(3)
                    gstrHour(4) = ItteK(ItteKNUM).gstrHour(4)
                    gstrHour(5) = ItteK(ItteKNUM).gstrHour(5)
                    gstrHour(6) = ItteK(ItteKNUM).gstrHour(6)
                    gstrHour(7) = ItteK(ItteKNUM).gstrHour(7)
                    gstrHour(8) = ItteK(ItteKNUM).gstrHour(8)
                    gstrHour(9) = ItteK(ItteKNUM).gstrHour(9)
                    gstrHour(10) = ItteK(ItteKNUM).gstrHour(10)
                    gstrHour(11) = ItteK(ItteKNUM).gstrHour(11)
                    gstrHour(12) = ItteK(ItteKNUM).gstrHour(12)
                    gstrHour(13) = ItteK(ItteKNUM).gstrHour(13)
                    gstrHour(14) = ItteK(ItteKNUM).gstrHour(14)
                    gstrHour(15) = ItteK(ItteKNUM).gstrHour(15)
                    gstrHour(16) = ItteK(ItteKNUM).gstrHour(16)
                    gintMAX = ItteK(ItteKNUM).gintMAX
                    gintKihon.iNM = CType(ItteK(ItteKNUM).gintKihon.iNM.Clone, Integer(,))
                    ItteK(ItteKNUM) = ItteKIHONTBLClones(wkItteK)
                    ItteKNUM = ItteKNUM + 1
                    If ItteKNUMAX < ItteKNUM Then
                        Exit Do
                    End If
                Else
                    ItteKNUM = ItteKNUM + 1
                    If ItteKNUMAX < ItteKNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' Pulls the index back inside the valid range after the loop has run one past the
            ' maximum.
            If ItteKNUM > ItteKNUMAX Then
                ItteKNUM = ItteKNUMAX
            End If
            ' If the walk stopped on an entry of a newer step, the index steps back one, so
            ' ItteKNUM again points at the newest applied entry, as sItteModosi expects.
            If TesuCNT < ItteK(ItteKNUM).TesuCNT Then
                ItteKNUM = ItteKNUM - 1
            End If
        End If
        '    オプション条件の一手戻し
        If ItteONUMAX > ItteONUM Then
            Do While TesuCNT >= ItteO(ItteONUM).TesuCNT And ItteONUMAX >= ItteONUM
                If TesuCNT < ItteO(ItteONUM).TesuCNT Then
                    ItteONUM = ItteONUM + 1
                    If ItteONUMAX < ItteONUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteO(ItteONUM).TesuCNT Then
                    sItteOWK()
                    gintOPTKamMAX = ItteO(ItteONUM).gintOPTKamMAX
                    ' Unlike sItteModosi, this copies into the existing live gintOPTKam element by
                    ' element, so the live array must already be 4 by 101.
                    For i = 0 To 100
                        gintOPTKam(0, i) = ItteO(ItteONUM).gintOPTKam(0, i)
                        gintOPTKam(1, i) = ItteO(ItteONUM).gintOPTKam(1, i)
                        gintOPTKam(2, i) = ItteO(ItteONUM).gintOPTKam(2, i)
                        gintOPTKam(3, i) = ItteO(ItteONUM).gintOPTKam(3, i)
                    Next i
                    gintSIKO = ItteO(ItteONUM).gintSIKO
                    gintABC = ItteO(ItteONUM).gintABC
                    gintONAJI = ItteO(ItteONUM).gintONAJI
                    prin.gintOBIFLG = ItteO(ItteONUM).gintOBIFLG
                    gintOPTMAX = ItteO(ItteONUM).gintOPTMAX
                    gintOPTREN = ItteO(ItteONUM).gintOPTREN
                    gintOPTRENBRK = ItteO(ItteONUM).gintOPTRENBRK
                    gintOPTDBLV = ItteO(ItteONUM).gintOPTDBLV
                    gintOPTGOZEN = ItteO(ItteONUM).gintOPTGOZEN
                    gintOPTYOKO = ItteO(ItteONUM).gintOPTYOKO
                    gintTCLSRen = ItteO(ItteONUM).gintTCLSRen
                    gintMASK = ItteO(ItteONUM).gintOPTMASK
                    ItteO(ItteONUM) = ItteOPTTBLClones(wkItteO)
                    ItteONUM = ItteONUM + 1
                    If ItteONUMAX < ItteONUM Then
                        Exit Do
                    End If
                Else
                    ItteONUM = ItteONUM + 1
                    If ItteONUMAX < ItteONUM Then
                        Exit Do
                    End If
                End If
            Loop
            If ItteONUM > ItteONUMAX Then
                ItteONUM = ItteONUMAX
            End If
            If TesuCNT < ItteO(ItteONUM).TesuCNT Then
                ItteONUM = ItteONUM - 1
            End If
        End If
        Dim iFlg As Integer = 0
        ' Keeps a spare class slot above gintClass, as in sItteModosi, and initializes it.
        ReDim Preserve Class_Renamed(gintClass + 1)
        Class_Renamed(gintClass + 1).Initialize()
        '    クラス情報の一手戻し
        If ItteCNUMAX > ItteCNUM Then
            CCHGFlg3 = CCHGFlg3 + 1
            If CCHGFlg3 > 10000 Then
                CCHGFlg3 = 1
            End If
            Do While TesuCNT >= ItteC(ItteCNUM).TesuCNT And ItteCNUMAX >= ItteCNUM
                If TesuCNT < ItteC(ItteCNUM).TesuCNT Then
                    ItteCNUM = ItteCNUM + 1
                    If ItteCNUMAX < ItteCNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteC(ItteCNUM).TesuCNT Then
                    CHGFG = 0
                    CountFG_Renamed = True
                    ' When the saved count is larger, the live class arrays grow to that count + 1
                    ' and every slot in the new range with Nothing members is initialized before
                    ' the swap writes into it.
                    If gintClass < ItteC(ItteCNUM).gintClass Then
                        uVal = ItteC(ItteCNUM).gintClass
                        i = ItteC(ItteCNUM).gintClass
                        j = ItteC(ItteCNUM).iNum
                        ReDim Preserve Class_Renamed(uVal + 1)
                        ReDim Preserve InClass(uVal + 1)
                        InClass(gintClass + 1).Initialize()
                        ReDim Preserve InClass2(uVal + 1)
                        InClass2(gintClass + 1).Initialize()
                        For m = gintClass + 1 To uVal + 1
                            If Class_Renamed(m).iOPT.iNM Is Nothing Then
                                Class_Renamed(m).Initialize()
                            End If
                            If InClass(m).DDHH Is Nothing Then
                                InClass(m).Initialize()
                            End If
                            If InClass2(m).DDHH Is Nothing Then
                                InClass2(m).Initialize()
                            End If
                        Next m
                    Else
                        i = gintClass
                        uVal = ItteC(ItteCNUM).gintClass
                        j = ItteC(ItteCNUM).iNum
                    End If
                    ' i is the larger of the live and saved counts, which is the limit sItteCWK
                    ' uses for capturing.
                    sItteCWK(j, i)
                    CHGFG = Class_Renamed(j).intNum
                    SENTFG = Class_Renamed(j).iLock
                    Class_Renamed(j) = tClaClones(ItteC(ItteCNUM).Class_Renamed)
                    Class_Renamed(j).iLock = SENTFG
                    InClass(j) = tINClones(ItteC1(ItteCNUM))
                    InClass2(j) = tIN2Clones(ItteC2(ItteCNUM))
                    ItteC(ItteCNUM).gintClass = wkItteC.gintClass
                    ItteC(ItteCNUM).Class_Renamed = tClaClones(wkItteC.Class_Renamed)
                    ItteC1(ItteCNUM) = tINClones(wkItteC1)
                    ItteC2(ItteCNUM) = tIN2Clones(wkItteC2)
                    ItteCNUM = ItteCNUM + 1
                    If ItteCNUMAX < ItteCNUM Then
                        Exit Do
                    End If
                Else
                    ItteCNUM = ItteCNUM + 1
                    If ItteCNUMAX < ItteCNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintClass takes the saved count of the last entry processed. In this upward walk
            ' that is the highest-index entry of the step.
            If CountFG_Renamed = True Then
                gintClass = uVal
            End If
            CountFG_Renamed = False
            If ItteCNUM > ItteCNUMAX Then
                ItteCNUM = ItteCNUMAX
            End If
            If TesuCNT < ItteC(ItteCNUM).TesuCNT Then
                ItteCNUM = ItteCNUM - 1
            End If
        End If
        iFlg = 0
        '    室内表の一手戻し
        If ItteRNUMAX > ItteRNUM Then
            RCHGFlg3 = RCHGFlg3 + 1
            If RCHGFlg3 > 10000 Then
                RCHGFlg3 = 1
            End If
            Do While TesuCNT >= ItteR(ItteRNUM).TesuCNT And ItteRNUMAX >= ItteRNUM
                If TesuCNT < ItteR(ItteRNUM).TesuCNT Then
                    ItteRNUM = ItteRNUM + 1
                    If ItteRNUMAX < ItteRNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteR(ItteRNUM).TesuCNT Then
                    CHGFG = 0
                    CountFG_Renamed = True
                    ' When the saved count is larger than gintRoom, the room arrays grow to the
                    ' saved count + 1 and the new end slots are initialized.
                    If gintRoom < ItteR(ItteRNUM).gintRoom Then
                        uVal = ItteR(ItteRNUM).gintRoom
                        i = ItteR(ItteRNUM).gintRoom
                        j = ItteR(ItteRNUM).iNum
                        ReDim Preserve Room(uVal + 1)
                        Room(uVal + 1).Initialize()
                        ReDim Preserve InRoom(uVal + 1)
                        InRoom(gintRoom + 1).Initialize()
                        ReDim Preserve InRoom2(uVal + 1)
                        InRoom2(uVal + 1).Initialize()
                    Else
                        i = gintRoom
                        uVal = ItteR(ItteRNUM).gintRoom
                        j = ItteR(ItteRNUM).iNum
                    End If
                    sItteRWK(j, i)
                    CHGFG = Room(j).intNum
                    SENTFG = Room(j).iLock
                    Room(j) = tClaClones(ItteR(ItteRNUM).Room)
                    Room(j).iLock = SENTFG
                    InRoom(j) = tINClones(ItteR1(ItteRNUM))
                    InRoom2(j) = tIN2Clones(ItteR2(ItteRNUM))
                    ItteR(ItteRNUM).gintRoom = wkItteR.gintRoom
                    ItteR(ItteRNUM).Room = tClaClones(wkItteR.Room)
                    ItteR1(ItteRNUM) = tINClones(wkItteR1)
                    ItteR2(ItteRNUM) = tIN2Clones(wkItteR2)
                    ItteRNUM = ItteRNUM + 1
                    If ItteRNUMAX < ItteRNUM Then
                        Exit Do
                    End If
                Else
                    ItteRNUM = ItteRNUM + 1
                    If ItteRNUMAX < ItteRNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintRoom takes the saved count of the highest-index room entry swapped in this step.
            If CountFG_Renamed = True Then
                gintRoom = uVal
            End If
            CountFG_Renamed = False
            If ItteRNUM > ItteRNUMAX Then
                ItteRNUM = ItteRNUMAX
            End If
            If TesuCNT < ItteR(ItteRNUM).TesuCNT Then
                ItteRNUM = ItteRNUM - 1
            End If
        End If
        Dim uFlg As Integer = 0
        '    専科表の一手戻し
        If ItteLNUMAX > ItteLNUM Then
            LCHGFlg3 = LCHGFlg3 + 1
            If LCHGFlg3 > 10000 Then
                LCHGFlg3 = 1
            End If
            Do While TesuCNT >= ItteL(ItteLNUM).TesuCNT And ItteLNUMAX >= ItteLNUM
                If TesuCNT < ItteL(ItteLNUM).TesuCNT Then
                    ItteLNUM = ItteLNUM + 1
                    If ItteLNUMAX < ItteLNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteL(ItteLNUM).TesuCNT Then
                    CHGFG = 0
                    CountFG_Renamed = True
                    ' When the saved count is larger, the lesson arrays grow to that count + 1 and
                    ' their top slots are initialized.
                    If gintLesson < ItteL(ItteLNUM).gintLesson Then
                        uVal = ItteL(ItteLNUM).gintLesson
                        i = ItteL(ItteLNUM).gintLesson
                        j = ItteL(ItteLNUM).iNum
                        ReDim Preserve Lesson(uVal + 1)
                        Lesson(uVal + 1).Initialize()
                        ReDim Preserve InLesson(uVal + 1)
                        InLesson(uVal + 1).Initialize()
                        ReDim Preserve InLesson2(uVal + 1)
                        InLesson2(uVal + 1).Initialize()
                    Else
                        i = gintLesson
                        uVal = ItteL(ItteLNUM).gintLesson
                        j = ItteL(ItteLNUM).iNum
                    End If
                    sItteLWK(j, i)
                    CHGFG = Lesson(j).intNum
                    SENTFG = Lesson(j).iLock
                    Lesson(j) = tLesClones(ItteL(ItteLNUM).Lesson)
                    Lesson(j).iLock = SENTFG
                    InLesson(j) = tINClones(ItteL1(ItteLNUM))
                    InLesson2(j) = tIN2Clones(ItteL2(ItteLNUM))
                    ItteL(ItteLNUM).gintLesson = wkItteL.gintLesson
                    ItteL(ItteLNUM).Lesson = tLesClones(wkItteL.Lesson)
                    ItteL1(ItteLNUM) = tINClones(wkItteL1)
                    ItteL2(ItteLNUM) = tIN2Clones(wkItteL2)
                    ItteLNUM = ItteLNUM + 1
                    If ItteLNUMAX < ItteLNUM Then
                        Exit Do
                    End If
                Else
                    ItteLNUM = ItteLNUM + 1
                    If ItteLNUMAX < ItteLNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintLesson takes the saved count of the highest-index lesson entry swapped.
            If CountFG_Renamed = True Then
                gintLesson = uVal
            End If
            CountFG_Renamed = False
            If ItteLNUM > ItteLNUMAX Then
                ItteLNUM = ItteLNUMAX
            End If
            If TesuCNT < ItteL(ItteLNUM).TesuCNT Then
                ItteLNUM = ItteLNUM - 1
            End If
        End If
        Dim tFlg As Integer = 0
        '    科担任表の一手戻し
        If ItteTNUMAX > ItteTNUM Then
            TCHGFlg3 = TCHGFlg3 + 1
            If TCHGFlg3 > 10000 Then
                TCHGFlg3 = 1
            End If
            Do While TesuCNT >= ItteT(ItteTNUM).TesuCNT And ItteTNUMAX >= ItteTNUM
                If TesuCNT < ItteT(ItteTNUM).TesuCNT Then
                    ItteTNUM = ItteTNUM + 1
                    If ItteTNUMAX < ItteTNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteT(ItteTNUM).TesuCNT Then
                    CHGFG = 0
                    CountFG_Renamed = True
                    ' When the saved count is larger, the teacher arrays grow to that count + 1
                    ' and their top slots are initialized.
                    If gintTeach < ItteT(ItteTNUM).gintTeach Then
                        uVal = ItteT(ItteTNUM).gintTeach
                        i = ItteT(ItteTNUM).gintTeach
                        j = ItteT(ItteTNUM).iNum
                        ReDim Preserve Teach(uVal + 1)
                        Teach(uVal + 1).Initialize()
                        ReDim Preserve InTeach(uVal + 1)
                        InTeach(uVal + 1).Initialize()
                        ReDim Preserve InTeach2(uVal + 1)
                        InTeach2(uVal + 1).Initialize()
                    Else
                        i = gintTeach
                        uVal = ItteT(ItteTNUM).gintTeach
                        j = ItteT(ItteTNUM).iNum
                    End If
                    sItteTWK(j, i)
                    CHGFG = Teach(j).intNum
                    SENTFG = Teach(j).iLock
                    Teach(j) = ItteT(ItteTNUM).Teach.Clones()
                    Teach(j).iLock = SENTFG
                    InTeach(j) = tINClones(ItteT1(ItteTNUM))
                    InTeach2(j) = tIN2Clones(ItteT2(ItteTNUM))
                    ItteT(ItteTNUM).gintTeach = wkItteT.gintTeach
                    ItteT(ItteTNUM).Teach = wkItteT.Teach.Clones()
                    ItteT1(ItteTNUM) = tINClones(wkItteT1)
                    ItteT2(ItteTNUM) = tIN2Clones(wkItteT2)
                    ItteTNUM = ItteTNUM + 1
                    If ItteTNUMAX < ItteTNUM Then
                        Exit Do
                    End If
                Else
                    ItteTNUM = ItteTNUM + 1
                    If ItteTNUMAX < ItteTNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintTeach takes the saved count of the highest-index teacher entry swapped.
            If CountFG_Renamed = True Then
                gintTeach = uVal
            End If
            CountFG_Renamed = False
            If ItteTNUM > ItteTNUMAX Then
                ItteTNUM = ItteTNUMAX
            End If
            If TesuCNT < ItteT(ItteTNUM).TesuCNT Then
                ItteTNUM = ItteTNUM - 1
            End If
        End If
        s1 = 0
        '    拡張選択授業の一手戻し
        If ItteSNUMAX > ItteSNUM Then
            Do While TesuCNT >= ItteS(ItteSNUM).TesuCNT And ItteSNUMAX >= ItteSNUM
                If TesuCNT < ItteS(ItteSNUM).TesuCNT Then
                    ItteSNUM = ItteSNUM + 1
                    If ItteSNUMAX < ItteSNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteS(ItteSNUM).TesuCNT Then
                    CountFG_Renamed = True
                    If gintSJyugyo <> ItteS(ItteSNUM).gintSJyugyo Then
                        s1 = 1
                    End If
                    ' When the saved count is larger, Sentaku grows to that count + 2 and is
                    ' reinitialized through InitTbGOUDO before the swap.
                    If gintSJyugyo < ItteS(ItteSNUM).gintSJyugyo Then
                        uVal = ItteS(ItteSNUM).gintSJyugyo
                        i = ItteS(ItteSNUM).gintSJyugyo
                        j = ItteS(ItteSNUM).iNum
                        ReDim Preserve Sentaku(uVal + 2)
                        InitTbGOUDO(Sentaku)
                    Else
                        i = gintSJyugyo
                        uVal = ItteS(ItteSNUM).gintSJyugyo
                        j = ItteS(ItteSNUM).iNum
                    End If
                    sItteSWK(j, i)
                    Sentaku(j) = ItteS(ItteSNUM).Sentaku.Clones()
                    ItteS(ItteSNUM).gintSJyugyo = wkItteS(0).gintSJyugyo
                    ItteS(ItteSNUM).Sentaku = wkItteS(0).Sentaku.Clones()
                    ItteSNUM = ItteSNUM + 1
                    If ItteSNUMAX < ItteSNUM Then
                        Exit Do
                    End If
                Else
                    ItteSNUM = ItteSNUM + 1
                    If ItteSNUMAX < ItteSNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintSJyugyo takes the saved count of the highest-index Sentaku entry swapped.
            If CountFG_Renamed = True Then
                gintSJyugyo = uVal
            End If
            CountFG_Renamed = False
            If ItteSNUM > ItteSNUMAX Then
                ItteSNUM = ItteSNUMAX
            End If
            If TesuCNT < ItteS(ItteSNUM).TesuCNT Then
                ItteSNUM = ItteSNUM - 1
            End If
        End If
        s2 = 0
        '    授業の一手戻し
        If ItteJNUMAX > ItteJNUM Then
            Do While TesuCNT >= ItteJ(ItteJNUM).TesuCNT And ItteJNUMAX >= ItteJNUM
                If TesuCNT < ItteJ(ItteJNUM).TesuCNT Then
                    ItteJNUM = ItteJNUM + 1
                    If ItteJNUMAX < ItteJNUM Then
                        Exit Do
                    End If
                ElseIf TesuCNT = ItteJ(ItteJNUM).TesuCNT Then
                    CountFG_Renamed = True
                    If gintJyugyo <> ItteJ(ItteJNUM).gintJyugyo Then
                        s2 = 1
                    End If
                    ' When the saved count is larger, JUGYO grows to that count + 2 and is
                    ' reinitialized through InitTbJYUGYO before the swap.
                    If gintJyugyo < ItteJ(ItteJNUM).gintJyugyo Then
                        uVal = ItteJ(ItteJNUM).gintJyugyo
                        i = ItteJ(ItteJNUM).gintJyugyo
                        j = ItteJ(ItteJNUM).iNum
                        ReDim Preserve JUGYO(uVal + 2)
                        InitTbJYUGYO(JUGYO)
                    Else
                        i = gintJyugyo
                        uVal = ItteJ(ItteJNUM).gintJyugyo
                        j = ItteJ(ItteJNUM).iNum
                    End If
                    sItteJWK(j, i)
                    JUGYO(j) = tJYUGYOClones(ItteJ(ItteJNUM).JUGYO)
                    ItteJ(ItteJNUM).gintJyugyo = wkItteJ(0).gintJyugyo
                    ItteJ(ItteJNUM).JUGYO = tJYUGYOClones(wkItteJ(0).JUGYO)
                    ItteJNUM = ItteJNUM + 1
                    If ItteJNUMAX < ItteJNUM Then
                        Exit Do
                    End If
                Else
                    ItteJNUM = ItteJNUM + 1
                    If ItteJNUMAX < ItteJNUM Then
                        Exit Do
                    End If
                End If
            Loop
            ' gintJyugyo takes the saved count of the highest-index JUGYO entry swapped.
            If CountFG_Renamed = True Then
                gintJyugyo = uVal
            End If
            CountFG_Renamed = False
            If ItteJNUM > ItteJNUMAX Then
                ItteJNUM = ItteJNUMAX
            End If
            If TesuCNT < ItteJ(ItteJNUM).TesuCNT Then
                ItteJNUM = ItteJNUM - 1
            End If
        End If
        ' The screens are rebuilt once, after all tables have been reapplied.
        sJSSETALL(True)
        sfrmPaintALL()
        If ItteCount = 0 Or TesuCNT = 0 Then
            mdi2019.menuItteModosi.Enabled = False
            mdi2019.menuIttecls.Enabled = False
        End If
        BackFLG = 0
    End Sub
    ''' <summary>
    ''' Returns 1 when a saved snapshot of the given item differs from its live data for one
    ''' placement, and 0 otherwise. SJKubun 2 checks Sentaku entry JJ against ItteS, and SJKubun 1
    ''' checks JUGYO entry JJ against ItteJ. jnum picks the placement, or 0 to find it by day DD and
    ''' hour HH.
    ''' </summary>
    Public Function sItteModosiTZN(ByVal SJKubun As Integer, ByVal JJ As Integer, ByVal jnum As Integer, ByVal DD As Integer, ByVal HH As Integer) As Integer
        Dim i, j, k, m, u, s1, d, h, j1, k1, p, uVal, uMAX, iflg, wkIN As Integer
        Dim andVal, kVal, wRoomNUM, wLessonNum As Integer
        sItteModosiTZN = 0
        ' It returns 0 straight away when history is off or nothing can be undone.
        If gintItteFLG = 0 Or ItteCount = 0 Then
            Exit Function
        End If
        wkIN = ItteCount - 1
        '一手戻し解除（以降時間割自動入力）
        '   拡張選択授業の一手戻し
        s1 = JJ
        If ItteSNUM > 0 And SJKubun = 2 Then
            j = ItteSNUM
            ' When jnum is 0, the first placement whose intDnum and intHnum equal DD and HH is
            ' used. If none matches, jnum stays 0 and placement 0 is compared.
            If jnum = 0 Then
                For m = 1 To Sentaku(s1).JYU.numMAX
                    If Sentaku(s1).JYU.intDnum(m) = DD And Sentaku(s1).JYU.intHnum(m) = HH Then
                        jnum = m
                        Exit For
                    End If
                Next m
            End If
            ' The scan runs from the newest entry downward and never reaches slot 0. With
            ' gintItteView 1 it stops at the first entry of an older step, and with 2 it covers
            ' every entry at or below the current TesuCNT. Any other view value skips the scan.
            Do While (TesuCNT = ItteS(j).TesuCNT And j > 0 And gintItteView = 1) Or (TesuCNT >= ItteS(j).TesuCNT And j > 0 And gintItteView = 2)
                ' Only entries saved for the same Sentaku index are compared. Other entries are
                ' passed over.
                If s1 = ItteS(j).iNum Then
                    ' The day and hour of the chosen placement are compared first, then the number
                    ' of CRLT rows, then each row's four numbers.
                    If Sentaku(s1).JYU.intDnum(jnum) <> ItteS(j).Sentaku.JYU.intDnum(jnum) Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If Sentaku(s1).JYU.intHnum(jnum) <> ItteS(j).Sentaku.JYU.intHnum(jnum) Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If Sentaku(s1).intCRLTMAX <> ItteS(j).Sentaku.intCRLTMAX Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    ' Exit Do inside this For leaves both loops, so the first difference found
                    ' ends the whole scan with result 1.
                    For m = 1 To Sentaku(s1).intCRLTMAX
                        If Sentaku(s1).CRLT(m).intC <> ItteS(j).Sentaku.CRLT(m).intC Then
                            sItteModosiTZN = 1
                            Exit Do
                        End If
                        If Sentaku(s1).CRLT(m).intR <> ItteS(j).Sentaku.CRLT(m).intR Then
                            sItteModosiTZN = 1
                            Exit Do
                        End If
                        If Sentaku(s1).CRLT(m).intL <> ItteS(j).Sentaku.CRLT(m).intL Then
                            sItteModosiTZN = 1
                            Exit Do
                        End If
                        If Sentaku(s1).CRLT(m).intT <> ItteS(j).Sentaku.CRLT(m).intT Then
                            sItteModosiTZN = 1
                            Exit Do
                        End If

                    Next m
                End If
                j = j - 1
            Loop
        End If
        '    授業の一手戻し
        If ItteJNUM > 0 And SJKubun = 1 Then
            j = ItteJNUM
            ' When jnum is 0, the placement is located the same way as for Sentaku, but in
            ' JUGYO(JJ).
            If jnum = 0 Then
                For m = 1 To JUGYO(JJ).JYU.numMAX
                    If JUGYO(JJ).JYU.intDnum(m) = DD And JUGYO(JJ).JYU.intHnum(m) = HH Then
                        jnum = m
                        Exit For
                    End If
                Next m
            End If
            ' The JUGYO scan uses the same bounds and views as the Sentaku scan above.
            Do While (TesuCNT = ItteJ(j).TesuCNT And j > 0 And gintItteView = 1) Or (TesuCNT >= ItteJ(j).TesuCNT And j > 0 And gintItteView = 2)
                If JJ = ItteJ(j).iNum Then
                    If JUGYO(JJ).JYU.intDnum(jnum) <> ItteJ(j).JUGYO.JYU.intDnum(jnum) Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If JUGYO(JJ).JYU.intHnum(jnum) <> ItteJ(j).JUGYO.JYU.intHnum(jnum) Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    ' Besides day and hour, the JUGYO check compares intNum and the single CRLT
                    ' row's intC, intR, intL and intT, and stops at the first difference.
                    If JUGYO(JJ).intNum <> ItteJ(j).JUGYO.intNum Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If JUGYO(JJ).CRLT.intC <> ItteJ(j).JUGYO.CRLT.intC Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If JUGYO(JJ).CRLT.intR <> ItteJ(j).JUGYO.CRLT.intR Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If JUGYO(JJ).CRLT.intL <> ItteJ(j).JUGYO.CRLT.intL Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                    If JUGYO(JJ).CRLT.intT <> ItteJ(j).JUGYO.CRLT.intT Then
                        sItteModosiTZN = 1
                        Exit Do
                    End If
                End If
                j = j - 1
            Loop
        End If
    End Function

End Module
