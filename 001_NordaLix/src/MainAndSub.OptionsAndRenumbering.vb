' Splits a path into folder and file name, unpacks a 96-character option string into a 12-by-8
' grid of codes, and counts slots in the JUGYO and Sentaku lists. Deleting a class shifts the
' later entries of Class_Renamed, InClass and InClass2 down one place and then calls ReNumClass.
' Each ReNum routine builds the shared TranTBL from the items' old intNum values, rewrites
' references held in the other lists through TranNum, relabels open detail forms, then sets
' TranTBL to Nothing, so it holds data only during one of these calls. SentakuEditAt and
' JyugyoEditAt rebuild their arrays from an ArrayList copy, drop entries that match a given
' tblCRLT, and store the shorter array back.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Module MainAndSub

    ''' <summary>
    ''' Walks back from the end of FullPath one character at a time until it meets \, / or :, moving
    ''' each character to the front of strGetFile. Example: "C:\data\a.txt" gives strGetPath
    ''' "C:\data\" and strGetFile "a.txt".
    ''' </summary>
    Public Sub SeparatePathAndFile(ByVal FullPath As String, Optional ByRef strGetPath As String = "", Optional ByRef strGetFile As String = "")
        Dim iLen As Integer
        iLen = 0
        strGetPath = FullPath
        strGetFile = ""
        ' The Len > 2 test stops the walk at two characters, so a name with no separator, such as
        ' "ab.txt", stops at "ab" and falls to the branch below.
        Do While Len(strGetPath) > 2 And (Right(strGetPath, 1) <> "\") And (Right(strGetPath, 1) <> "/") And (Right(strGetPath, 1) <> ":")
            strGetFile = Right(strGetPath, 1) & strGetFile
            strGetPath = Left(strGetPath, Len(strGetPath) - 1)
        Loop
        ' No separator was found, so the partial split is dropped: the folder becomes the current
        ' directory with a trailing backslash, and the whole trimmed input becomes the file name.
        If (Right(strGetPath, 1) <> "\") And (Right(strGetPath, 1) <> "/") And (Right(strGetPath, 1) <> ":") Then
            strGetPath = CurDir()
            If (Right(strGetPath, 1) <> "\") Then
                strGetPath = strGetPath & "\"
            End If
            strGetFile = Trim(FullPath)
        End If
    End Sub
    ''' <summary>
    ''' Position cnt of sOPT fills row Int((cnt - 1) / 8) + 1, column ((cnt - 1) Mod 8) + 1 of
    ''' iOPT.iNM, so 96 characters cover 12 rows of 8; cnt = 10 lands on row 2, column 2. F and S
    ''' set 50 and 52, except when FDflg is 0, when they set 1 like a digit.
    ''' </summary>
    Public Sub subiddOptSet(ByRef iOPT As 定義.tbl1416, ByVal sOPT As String, ByVal FDflg As Integer)
        Dim dx As Integer
        Dim dy As Integer
        Dim sWK As String
        For cnt As Integer = 1 To 96
            dy = Int((cnt - 1) / 8) + 1
            dx = ((cnt - 1) Mod 8) + 1
            sWK = Mid(sOPT, cnt, 1)
            Select Case sWK
                ' Mid returns "" past the end of sOPT, so a string shorter than 96 characters
                ' clears the remaining cells to 0; any character not listed leaves its cell
                ' unchanged.
                Case "0", " ", ""
                    iOPT.iNM(dy, dx) = 0
                Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    iOPT.iNM(dy, dx) = 1
                Case "K"
                    iOPT.iNM(dy, dx) = 90
                Case "F"
                    If FDflg = 0 Then
                        iOPT.iNM(dy, dx) = 1
                    Else
                        iOPT.iNM(dy, dx) = 50
                    End If
                Case "S"
                    If FDflg = 0 Then
                        iOPT.iNM(dy, dx) = 1
                    Else
                        iOPT.iNM(dy, dx) = 52
                    End If
            End Select
        Next cnt
    End Sub
    ''' <summary>
    ''' Same grid walk as subiddOptSet, but only S positions are written and every other cell keeps
    ''' its value, so S marks can be laid over a grid that is already filled.
    ''' </summary>
    Public Sub subiddOptSetS(ByRef iOPT As 定義.tbl1416, ByVal sOPT As String, ByVal FDflg As Integer)
        Dim dx As Integer
        Dim dy As Integer
        Dim sWK As String
        For cnt As Integer = 1 To 96
            dy = Int((cnt - 1) / 8) + 1
            dx = ((cnt - 1) Mod 8) + 1
            sWK = Mid(sOPT, cnt, 1)
            Select Case sWK
                Case "S"
                    If FDflg = 0 Then
                        iOPT.iNM(dy, dx) = 1
                    Else
                        iOPT.iNM(dy, dx) = 52
                    End If
            End Select
        Next cnt
    End Sub
    ''' <summary>
    ''' Counts into gintKOMA each slot whose intKnum equals its intJnum, over both JUGYO and
    ''' Sentaku. gintNOKORI counts the subset with intDnum 0 for JUGYO, or intHnum 0 for a Sentaku
    ''' entry whose intCRLTMAX is above 0.
    ''' </summary>
    Public Sub sCountKOMA()
        ' An error below jumps to TrapEND, which clears it, so the totals keep whatever was
        ' counted before the error.
        On Error GoTo TrapEND
        Dim dx As Integer
        Dim dy As Integer
        Dim lpKOMA As Integer
        ' Both totals are reset before the empty-list exit, so with no entries in either list they
        ' read 0.
        gintKOMA = 0
        gintNOKORI = 0
        If gintJyugyo = 0 And gintSJyugyo = 0 Then Exit Sub
        For cnt As Integer = 1 To gintJyugyo
            With JUGYO(cnt).JYU
                For lpKOMA = 1 To .numMAX
                    If .intKnum(lpKOMA) = .intJnum(lpKOMA) Then
                        gintKOMA = gintKOMA + 1
                        If .intDnum(lpKOMA) = 0 Then
                            gintNOKORI = gintNOKORI + 1
                        End If
                    End If
                Next lpKOMA
            End With
        Next
        For cnt As Integer = 1 To gintSJyugyo
            With Sentaku(cnt).JYU
                For lpKOMA = 1 To .numMAX
                    If .intKnum(lpKOMA) = .intJnum(lpKOMA) Then
                        gintKOMA = gintKOMA + 1
                        If .intHnum(lpKOMA) = 0 Then
                            If Sentaku(cnt).intCRLTMAX > 0 Then
                                gintNOKORI = gintNOKORI + 1
                            End If
                        End If
                    End If
                Next lpKOMA
            End With
        Next
TrapEND:
        VB.Err.Clear()
    End Sub
    ''' <summary>
    ''' Keeps clones of the class at popCINDEX and of its InClass and InClass2 entries in popClass,
    ''' popInClass and popInClass2, and enables the paste and cut menu items. It sets cutCFLG to 1,
    ''' which DELClass sets back to 0.
    ''' </summary>
    Public Function CopyClass(ByVal RemoveSJ As Boolean) As Boolean
        Dim PP As String
        Dim eii As Integer
        Dim dbi As Integer
        Dim i As Integer

        mdi2019.popCPASTE.Enabled = True

        popClass = Class_Renamed(popCINDEX).Clones
        popInClass = InClass(popCINDEX).Clones
        popInClass2 = InClass2(popCINDEX).Clones
        mdi2019.popCCUT.Enabled = True
        mdi2019.popCINS.Text = "挿入"
        cutCFLG = 1

        If RemoveSJ Then
        End If
    End Function
    ''' <summary>
    ''' Removes the class at popCINDEX by shifting each later class one place down, then lowers
    ''' gintClass by one. The shifted entries still carry their old intNum values, which ReNumClass
    ''' at the end maps to new positions and uses to rewrite class numbers in JUGYO, Sentaku and
    ''' Teach.
    ''' </summary>
    Public Sub DELClass()
        Dim wkPoint As Integer
        ItteCount += 1
        TesuCNT += 1
        gintUpdateFlg = 1
        ' An error during the removal skips to SkipJYU, so the position check, renumbering and
        ' repaint still run.
        On Error GoTo SkipJYU
        ' The picture box of the last class is hidden in both branches, because after the shift
        ' the last slot is the one that goes away.
        If popCINDEX < gintClass Then
            frmClassA.Picture1(gintClass).Visible = False
            For cnt As Integer = popCINDEX + 1 To gintClass
                ' sItteC is called for each slot just before it is overwritten, and once more for
                ' the last slot before it is dropped.
                sItteC(cnt - 1)
                Class_Renamed(cnt - 1) = Class_Renamed(cnt).Clones
                InClass(cnt - 1) = InClass(cnt).Clones
                InClass2(cnt - 1) = InClass2(cnt).Clones
            Next cnt
            sItteC(gintClass)
            gintClass = gintClass - 1
        Else
            frmClassA.Picture1(gintClass).Visible = False
            sItteC(gintClass)
            gintClass = gintClass - 1
        End If
        mdi2019.popCCUT.Enabled = True
        mdi2019.popCINS.Text = "新規挿入"
        cutCFLG = 0
SkipJYU:
        ' After the count drops, gcurPoint can point one past the last class; only then is the
        ' Command3 click handler of frmClassA run.
        If gcurPoint > gintClass Then
            frmClassA.Command3_Click(frmClassA._Command3_1, New System.EventArgs())
        End If
        ReNumClass()
        sfrmPaintALL()
        updateCJAJS()
    End Sub
    ''' <summary>
    ''' Calls RemoveCRLT(CRLT) on each Sentaku entry and acts on the result: -2 leaves the entry
    ''' alone, -1 calls Initialize on it, 0 drops it from the list, and a positive value keeps it.
    ''' sItteS is called for the entry in the 0 and positive cases.
    ''' </summary>
    Public Sub SentakuEditAt(ByVal CRLT As tblCRLT)
        Dim iCVAL As Integer
        ' The ArrayList copy includes slot 0, so the rebuilt array still starts its entries at
        ' index 1.
        Dim AL As New ArrayList(Sentaku)
        Dim wkIndex As Integer
        For iCVAL = 1 To gintSJyugyo
            ' Positions in AL shift after each removal, so the entry is found with IndexOf rather
            ' than by iCVAL. The For limit is fixed when the loop starts, so lowering gintSJyugyo
            ' inside it does not cut the loop short.
            wkIndex = AL.IndexOf(Sentaku(iCVAL))
            Select Case AL(wkIndex).RemoveCRLT(CRLT)
                Case -2
                Case -1
                    Sentaku(iCVAL).Initialize()
                Case 0
                    sItteS(iCVAL)
                    AL.Remove(Sentaku(iCVAL))
                    gintSJyugyo = gintSJyugyo - 1
                Case > 0
                    sItteS(iCVAL)
            End Select
        Next
        Sentaku = AL.ToArray(GetType(tblGOUDO))
    End Sub
    ''' <summary>
    ''' Drops each JUGYO entry that shares a nonzero intC, intL, intR or intT value with CRLT,
    ''' compared field by field. Zero fields never match, so a CRLT with only intR = 3 removes only
    ''' the entries whose intR is 3.
    ''' </summary>
    Public Sub JyugyoEditAt(ByVal CRLT As tblCRLT)
        Dim iCVAL As Integer
        Dim AL As New ArrayList(JUGYO)
        Dim wkIndex As Integer
        If gintJyugyo > 0 Then
            ' sItteJ(0) is called once before any removal, not once per entry as sItteS is in
            ' SentakuEditAt.
            sItteJ(0)
        End If
        For iCVAL = 1 To gintJyugyo
            ' As in SentakuEditAt, removals shift AL, so the entry's current position is looked up
            ' while the loop reads the unchanged JUGYO array.
            wkIndex = AL.IndexOf(JUGYO(iCVAL))
            If (JUGYO(iCVAL).CRLT.intC <> 0 AndAlso JUGYO(iCVAL).CRLT.intC = CRLT.intC) OrElse
               (JUGYO(iCVAL).CRLT.intL <> 0 AndAlso JUGYO(iCVAL).CRLT.intL = CRLT.intL) OrElse
               (JUGYO(iCVAL).CRLT.intR <> 0 AndAlso JUGYO(iCVAL).CRLT.intR = CRLT.intR) OrElse
               (JUGYO(iCVAL).CRLT.intT <> 0 AndAlso JUGYO(iCVAL).CRLT.intT = CRLT.intT) Then
                AL.RemoveAt(wkIndex)
                gintJyugyo = gintJyugyo - 1
            End If
        Next
        JUGYO = AL.ToArray(GetType(tblJYUGYO))
    End Sub
    ''' <summary>
    ''' Renumbers classes 1 to gintClass by position. It rewrites the class numbers in JUGYO intC,
    ''' in each Sentaku CRLT intC up to intCRLTMAX, and in Teach intRoom, then relabels open
    ''' frmClassS forms. gintDAME is held at 1 while this runs and gets its saved value back at the
    ''' end.
    ''' </summary>
    Public Sub ReNumClass()
        'クラスの再付番
        Dim wdm_gintDAME As Integer
        Dim cnt As Integer
        Dim dbi As Integer
        Dim ii As Integer
        wdm_gintDAME = gintDAME
        gintDAME = 1
        ' The sItte calls run only when BackFLG is 0, and except for sItteC only for lists that
        ' have entries.
        If BackFLG = 0 Then
            sItteC(0)
            If gintJyugyo > 0 Then
                sItteJ(0)
            End If
            If gintSJyugyo > 0 Then
                sItteS(0)
            End If
            If gintTeach > 0 Then
                sItteT(0)
            End If
        End If
        ' Old numbers map to new positions. The table starts at gintClass + 1 and grows to the
        ' highest class number. Example: after deleting class 2 of 4, classes 1, 3, 4 give
        ' TranTBL(3)=2 and TranTBL(4)=3, and any number with no class left reads 0, also one past
        ' the table's end (a cut class's: a cut lowers the count without renumbering).
        ReDim TranTBL(gintClass + 1)
        ' A class whose old number exceeds the table's bound grows the table to that number plus
        ' one; ReDim Preserve keeps the entries already written.
        For cnt = 1 To gintClass
            If Class_Renamed(cnt).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Class_Renamed(cnt).intNum + 1)
            End If
            TranTBL(Class_Renamed(cnt).intNum) = cnt
            Class_Renamed(cnt).intNum = cnt
        Next
        If gintJyugyo > 0 Then
            For cnt = 1 To gintJyugyo
                JUGYO(cnt).CRLT.intC = TranNum(JUGYO(cnt).CRLT.intC)
            Next
        End If
        If gintSJyugyo > 0 Then
            For cnt = 1 To gintSJyugyo
                ii = Sentaku(cnt).intCRLTMAX
                For dbi = 1 To ii
                    Sentaku(cnt).CRLT(dbi).intC = TranNum(Sentaku(cnt).CRLT(dbi).intC)
                Next
            Next
        End If
        If gintTeach > 0 Then
            For cnt = 1 To gintTeach
                ' A room number beyond the translation table is cleared to 0 first, so only
                ' numbers the table covers are translated.
                If Teach(cnt).intRoom > UBound(TranTBL) Then
                    sItteT(cnt)
                    Teach(cnt).intRoom = 0
                End If
                ' Teach intRoom is looked up in this class table, so it changes when classes are
                ' renumbered, not in ReNumRoom.
                Teach(cnt).intRoom = TranTBL(Teach(cnt).intRoom)
            Next
        End If
        For Each frmTMP As Object In mdi2019.MdiChildren
            If "frmClassS" = frmTMP.Name Then
                ' Val of the label gives the old class number, and Str writes the new one back;
                ' Str puts a leading space before a positive number.
                frmTMP.lblClass.Text = Str(TranTBL(Val(frmTMP.lblClass.Text)))
                frmClassS.frmClassS_Paint(frmTMP)
            End If
        Next frmTMP
        TranTBL = Nothing
        gintDAME = wdm_gintDAME
        sJSSETALL(True)
    End Sub
    ''' <summary>
    ''' Uses the same table scheme as ReNumClass, here for rooms. The room table rewrites intR in
    ''' JUGYO and the Sentaku CRLT entries, and intRoom in Class_Renamed and Lesson. These list
    ''' lookups go through TranNum, so a room number past the table's end becomes 0.
    ''' </summary>
    Public Sub ReNumRoom()
        Dim wdm_gintDAME As Integer
        Dim cnt As Integer
        Dim dbi As Integer
        Dim ii As Integer
        wdm_gintDAME = gintDAME
        gintDAME = 1
        If BackFLG = 0 Then
            sItteR(0)
            If gintClass > 0 Then
                sItteC(0)
            End If
            If gintLesson > 0 Then
                sItteL(0)
            End If
            If gintJyugyo > 0 Then
                sItteJ(0)
            End If
            If gintSJyugyo > 0 Then
                sItteS(0)
            End If
        End If
        ReDim TranTBL(gintRoom + 1)
        For cnt = 1 To gintRoom
            If Room(cnt).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Room(cnt).intNum + 1)
            End If
            TranTBL(Room(cnt).intNum) = cnt
            Room(cnt).intNum = cnt
        Next
        If gintJyugyo > 0 Then
            For cnt = 1 To gintJyugyo
                JUGYO(cnt).CRLT.intR = TranNum(JUGYO(cnt).CRLT.intR)
            Next
        End If
        If gintSJyugyo > 0 Then
            For cnt = 1 To gintSJyugyo
                ii = Sentaku(cnt).intCRLTMAX
                For dbi = 1 To ii
                    Sentaku(cnt).CRLT(dbi).intR = TranNum(Sentaku(cnt).CRLT(dbi).intR)
                Next
            Next
        End If
        If gintClass > 0 Then
            For cnt = 1 To gintClass
                Class_Renamed(cnt).intRoom = TranNum(Class_Renamed(cnt).intRoom)
            Next
        End If
        If gintLesson > 0 Then
            For cnt = 1 To gintLesson
                Lesson(cnt).intRoom = TranNum(Lesson(cnt).intRoom)
            Next
        End If
        For Each frmTMP As Object In mdi2019.MdiChildren
            If "frmRoomS" = frmTMP.Name Then
                frmTMP.lblRoom.Text = Str(TranTBL(Val(frmTMP.lblRoom.Text)))
                frmRoomS.frmRoomS_DoubleClick(frmTMP, New System.EventArgs())
            End If
        Next frmTMP
        TranTBL = Nothing
        gintDAME = wdm_gintDAME
        sJSSETALL(True)
    End Sub
    ''' <summary>
    ''' Renumbers teachers by position and rewrites intT in JUGYO and in each Sentaku CRLT through
    ''' TranNum. Open frmTeachS forms are relabelled through the table and refreshed by their
    ''' double-click handler.
    ''' </summary>
    Public Sub ReNumTeach()
        Dim wdm_gintDAME As Integer
        Dim cnt As Integer
        Dim ii As Integer
        Dim dbi As Integer
        wdm_gintDAME = gintDAME
        gintDAME = 1
        If BackFLG = 0 Then
            sItteT(0)
            If gintJyugyo > 0 Then
                sItteJ(0)
            End If
            If gintSJyugyo > 0 Then
                sItteS(0)
            End If
        End If
        ' Example: three teachers numbered 2, 5 and 7 start a table of bound 4 and give
        ' TranTBL(2)=1. Number 5 grows the bound to 6 for TranTBL(5)=2, and 7 grows it to 8 for
        ' TranTBL(7)=3.
        ReDim TranTBL(gintTeach + 1)
        For cnt = 1 To gintTeach
            If Teach(cnt).intNum > UBound(TranTBL) Then
                ReDim Preserve TranTBL(Teach(cnt).intNum + 1)
            End If
            TranTBL(Teach(cnt).intNum) = cnt
            Teach(cnt).intNum = cnt
        Next
        If gintJyugyo > 0 Then
            For cnt = 1 To gintJyugyo
                JUGYO(cnt).CRLT.intT = TranNum(JUGYO(cnt).CRLT.intT)
            Next
        End If
        If gintSJyugyo > 0 Then
            For cnt = 1 To gintSJyugyo
                ii = Sentaku(cnt).intCRLTMAX
                For dbi = 1 To ii
                    Sentaku(cnt).CRLT(dbi).intT = TranNum(Sentaku(cnt).CRLT(dbi).intT)
                Next
            Next
        End If
        For Each frmTMP As Object In mdi2019.MdiChildren
            If "frmTeachS" = frmTMP.Name Then
                frmTMP.LblTeach.Text = Str(TranTBL(Val(frmTMP.LblTeach.Text)))
                frmTeachS.frmTeachS_DoubleClick(frmTMP, New System.EventArgs())
            End If
        Next frmTMP
        TranTBL = Nothing
        gintDAME = wdm_gintDAME
        sJSSETALL(True)
    End Sub
    ' The new number of old number N in TranTBL; 0 past its end, where no item is left.
    Private Function TranNum(ByVal N As Integer) As Integer
        Return If(N > UBound(TranTBL), 0, TranTBL(N))
    End Function
End Module
