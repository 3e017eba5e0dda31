' Context-menu handlers on the MDI parent that copy, cut, delete, insert, paste and open entries
' in three lists: rooms (Room with its parallel InRoom and InRoom2 arrays), selection groups
' (Sentaku), and the rows inside one group. There is also a copy entry for teachers. Shared state
' lives in popupDEF1: the target indices, cloned buffers, and the flags cutRFLG, cutSAFLG and
' cutSFLG, which decide whether the next insert or paste uses the buffer. Each editing handler
' that gets past its checks first increments TesuCNT and ItteCount and sets gintUpdateFlg. It then
' calls sItteR or sItteS on each slot it is about to change, mutates the arrays, and finishes with
' sfrmPaintALL. gintRoom and gintSJyugyo hold the last used slot: inserts grow the arrays with
' ReDim Preserve, but removals only lower the count.
Partial Class mdi2019
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Buffers clones of all three parallel entries, so later edits to the source slot do not alter
	''' what gets pasted or inserted. Setting cutRFLG to 1 makes the next insert reuse the buffer
	''' instead of creating a blank room.
	''' </summary>
	Sub popRCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRCOPY.Click
		popRPASTE.Enabled = True 
		popupDEF1.popROOM = Room(popupDEF1.popRINDEX).Clones
		popupDEF1.popInROOM = InRoom(popupDEF1.popRINDEX).Clones
		popupDEF1.popInROOM2 = InRoom2(popupDEF1.popRINDEX).Clones
		popRCUT.Enabled = True 
		popRINS.Text = "挿入" 
		popupDEF1.cutRFLG = 1 
	End Sub
	
	Sub popRCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRCUT.Click
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        ' The buffer is filled before the shift below overwrites the slot at popRINDEX.
        popRPASTE.Enabled = True : popupDEF1.popROOM = Room(popupDEF1.popRINDEX).Clones : popupDEF1.popInROOM = InRoom(popupDEF1.popRINDEX).Clones : popupDEF1.popInROOM2 = InRoom2(popupDEF1.popRINDEX).Clones : popupDEF1.cutRFLG = 1
		' With On Error Resume Next, any failing statement, such as an out-of-range index, is
		' skipped and the handler carries on.
		On Error Resume Next 
		Dim i As Integer
		' Shift every later room down one place. Example: with gintRoom 5 and popRINDEX 2, slots
		' 3, 4 and 5 move to 2, 3 and 4, and the count becomes 4. Slot 5 keeps its old content but
		' now lies past the count.
		If Not (popupDEF1.popRINDEX >= gintRoom) Then 
			For i = popupDEF1.popRINDEX + 1 To gintRoom
				sItteR(i - 1)
				Room(i - 1) = Room(i).Clones
				InRoom(i - 1) = InRoom(i).Clones
				InRoom2(i - 1) = InRoom2(i).Clones
			Next i
            sItteR(gintRoom)
            gintRoom = gintRoom - 1
		Else
			sItteR(gintRoom)
			gintRoom = gintRoom - 1
		End If
		popRCUT.Enabled = False 
		popRINS.Text = "挿入" 
		' If the current position now lies beyond the shrunken count, this invokes frmRoomA's
		' Command3 handler.
		If Not (popupDEF1.gcurPoint <= gintRoom) Then frmRoomA.Command3_Click(frmRoomA._Command3_1, New System.EventArgs())
		Dim vnow
        ' The loop variable is untyped, so Form_DblClick is a late-bound call on every open child
        ' named frmRoomS.
        For Each vnow In Me.MdiChildren
            If "frmRoomS" = vnow.Name Then
                vnow.Form_DblClick()
            End If
        Next vnow
        frmRoomA.frmRoomA_Paint(frmRoomA) : sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' Same shift as cut, but nothing is buffered. cutRFLG is cleared, so a following insert
	''' creates a blank room even though the old buffer remains.
	''' </summary>
	Sub popRDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRDEL.Click
		Dim i As Integer
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        On Error Resume Next
		If Not (popupDEF1.popRINDEX >= gintRoom) Then 
			For i = popupDEF1.popRINDEX + 1 To gintRoom
				sItteR(i - 1)
				Room(i - 1) = Room(i).Clones
				InRoom(i - 1) = InRoom(i).Clones
				InRoom2(i - 1) = InRoom2(i).Clones
			Next i
            sItteR(gintRoom)
            gintRoom = gintRoom - 1
		Else
			sItteR(gintRoom)
			gintRoom = gintRoom - 1
		End If
		popRCUT.Enabled = True 
		popRINS.Text = "新規挿入" 
		popupDEF1.cutRFLG = 0 
		If Not (popupDEF1.gcurPoint <= gintRoom) Then frmRoomA.Command3_Click(frmRoomA._Command3_1, New System.EventArgs())
		ReNumRoom() : sfrmPaintALL()
    End Sub
	
	Sub popRINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRINS.Click
		Dim i As Integer
		On Error Resume Next 
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        ' The count rises first, and each array is resized to one slot past the new count, keeping
        ' existing entries.
        sItteR(gintRoom + 1) : gintRoom = gintRoom + 1
		ReDim Preserve Room(gintRoom + 1)
		ReDim Preserve InRoom(gintRoom + 1)
		ReDim Preserve InRoom2(gintRoom + 1)
		On Error Resume Next 
		' Shift upward from the end so no entry is overwritten before it is copied. Example: the
		' count goes from 4 to 5 with popRINDEX 2; slots 4, 3 and 2 move to 5, 4 and 3, which
		' frees slot 2.
		If Not (popupDEF1.popRINDEX >= gintRoom) Then 
			For i = gintRoom To popupDEF1.popRINDEX + 1 Step -1
				sItteR(i - 1)
				Room(i) = Room(i - 1).Clones
				InRoom(i) = InRoom(i - 1).Clones
                InRoom2(i) = tIN2Clones(InRoom2(i - 1)).Clones
            Next i
		End If
		' After a copy or cut, the buffered room fills the freed slot once; the flag is then
		' cleared. Otherwise a blank room is built, with intNum set to the new count, the current
		' school flag, and a clone of the default iNM.
		If popupDEF1.cutRFLG = 1 Then
			Room(popupDEF1.popRINDEX) = popupDEF1.popROOM.Clones
			InRoom(popupDEF1.popRINDEX) = popupDEF1.popInROOM.Clones
			InRoom2(popupDEF1.popRINDEX) = popupDEF1.popInROOM2.Clones
			popupDEF1.cutRFLG = 0 
		Else
			Room(popupDEF1.popRINDEX) = New tblClass(True)
			Room(popupDEF1.popRINDEX).intNum = gintRoom
			Room(popupDEF1.popRINDEX).strsCHOOL = gstrGakkoFLG
            Room(popupDEF1.popRINDEX).iOPT.iNM = gintKihon.iNM.Clone()
			Room(popupDEF1.popRINDEX).intLEN = 1
			Room(popupDEF1.popRINDEX).strName = "新規"
			Room(popupDEF1.popRINDEX).strName1 = "新規"
			Room(popupDEF1.popRINDEX).strName2 = "新規"
			InRoom(popupDEF1.popRINDEX) = New tblIN(True)
			InRoom2(popupDEF1.popRINDEX) = New tblIN2(True)
		End If
		popRCUT.Enabled = True 
		popRINS.Text = "新規挿入" 
		' Resets the menu so a second insert produces a blank room rather than another copy of the
		' buffer.
		popupDEF1.cutRFLG = 0 
		ReNumRoom() : sJSSETALL(True) : sfrmPaintALL()
    End Sub
	
	Sub popROPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popROPEN.Click
        ' Opens whichever room gintRNO refers to, by invoking the picture's double-click handler,
        ' not the one at popRINDEX.
        frmRoomA.Picture1_DoubleClick(frmRoomA.Picture1(gintRNO), New System.EventArgs())
    End Sub
	
	Sub popRPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popRPASTE.Click
		Dim NO As Integer
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteR(popupDEF1.popRINDEX)
        ' The slot's existing number is saved before it is overwritten.
        NO = Room(popupDEF1.popRINDEX).intNum
        Room(popupDEF1.popRINDEX) = popupDEF1.popROOM.Clones
        ' When the flag is 1, as right after a copy or cut, the whole buffered room replaces the
        ' slot, including its number and InRoom data. On a later paste the flag is 0, so the slot
        ' keeps its number, gains a suffix on its name, and gets empty InRoom data.
        If popupDEF1.cutRFLG = 0 Then
            Room(popupDEF1.popRINDEX).intNum = NO
            Room(popupDEF1.popRINDEX).strName = Trim(Room(popupDEF1.popRINDEX).strName) & "(複写)"
            InRoom(popupDEF1.popRINDEX) = New tblIN(True)
            InRoom2(popupDEF1.popRINDEX) = New tblIN2(True)
        Else
            InRoom(popupDEF1.popRINDEX) = popupDEF1.popInROOM.Clones
            InRoom2(popupDEF1.popRINDEX) = popupDEF1.popInROOM2.Clones
        End If
        ' Whichever branch ran, the InRoom and InRoom2 entries at the index equal to the buffered
        ' room's intNum are also reset to blank.
        InRoom(popupDEF1.popROOM.intNum) = New tblIN(True)
        InRoom2(popupDEF1.popROOM.intNum) = New tblIN2(True)
        popRCUT.Enabled = True
        popRINS.Text = "新規挿入"
        popupDEF1.cutRFLG = 0
        ReNumRoom() : sfrmPaintALL()
    End Sub
	
	Sub popSJCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCINS.Click
		' Stops once the group already holds 50 or more detail rows.
		If Sentaku(popupDEF1.popSENNO).intCRLTMAX >= 50 Then
            MsgBox("一つの選択合同展開ＴＴ授業に登録できるのは、40明細以下です", 64, "これ以上挿入できません") : Exit Sub
        End If
        ' PopJUGYOS is filled only by a row copy or cut, so an empty buffer means there is nothing
        ' to insert.
        If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            MsgBox("行のデータが格納されていません。" &
                "基本授業または選択授業で行のコピー操作を行ってください。", 0)
            Exit Sub
        End If
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(popupDEF1.popSENNO)
        ' The buffered rows go in at the first selected index, and the buffer is kept, so the same
        ' rows can be inserted again.
        Sentaku(popupDEF1.popSENNO).InsertRange(popupDEF1.MultiJINDEXf, popupDEF1.PopJUGYOS)
        frmSJyugyo.grdSJyu_INS()
        popSJCUT.Enabled = True 
		sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' Cell-level copy and paste simply forward to the clipboard handlers, passing the original
	''' sender and arguments through.
	''' </summary>
	Private Sub POPSJCelCOPY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles POPSJCelCOPY.Click
		CopyToClipB_Click(sender, e)
	End Sub
	
	Private Sub POPSJCelPASTE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles POPSJCelPASTE.Click
		PasteFromClipB_Click(sender, e)
	End Sub
	
	Sub popSJCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCOPY.Click
		popSJPASTE.Enabled = True 
		popSJCINS.Enabled = True 
        ' Two buffers are filled: the single row at popSINDEX with its name, and the whole
        ' selected range from MultiJINDEXf to MultiJINDEXt as rows that insert and paste read.
        popupDEF1.popSENTAKU = Sentaku(popupDEF1.popSENNO).CRLT(popupDEF1.popSINDEX).Clones
        popupDEF1.popSJNAME = Sentaku(popupDEF1.popSENNO).JName(popupDEF1.popSINDEX)
		popSJCUT.Enabled = True 
		popupDEF1.cutSFLG = 1 
        popupDEF1.PopJUGYOS = Sentaku(popupDEF1.popSENNO).ConvertToJyugyo(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt)
	End Sub
	
	Sub popSJCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJCUT.Click
		Dim i, k, j As Integer
		TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(popupDEF1.popSENNO)
        ' Before rows are removed, each lesson entry with both intDnum and intHnum above zero is
        ' passed to sOutKakutei2 with mode 2.
        If Sentaku(popupDEF1.popSENNO).JYU.numMAX > 0 Then
            For i = 1 To Sentaku(popupDEF1.popSENNO).JYU.numMAX
                k = Sentaku(popupDEF1.popSENNO).JYU.intDnum(i)
                j = Sentaku(popupDEF1.popSENNO).JYU.intHnum(i)
                If k > 0 And j > 0 Then sOutKakutei2(2, popupDEF1.popSENNO, i, 0, k, j)
            Next
        End If
        popSJPASTE.Enabled = True
        popSJCINS.Enabled = True
        popupDEF1.popSENTAKU = Sentaku(popupDEF1.popSENNO).CRLT(popupDEF1.popSINDEX).Clones
        popupDEF1.popSJNAME = Sentaku(popupDEF1.popSENNO).JName(popupDEF1.popSINDEX)
        popupDEF1.cutSFLG = 1
        ' The range is captured before RemoveRange deletes those same rows, so the cut rows stay
        ' available for paste or insert.
        popupDEF1.PopJUGYOS = Sentaku(popupDEF1.popSENNO).ConvertToJyugyo(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt)
        Sentaku(popupDEF1.popSENNO).RemoveRange(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt)
        frmSJyugyo.grdSJyu_DEL()
        sfrmPaintALL()
    End Sub

    ''' <summary>
    ''' Same release loop and removal as cut, but no buffer is touched, so an earlier copy stays
    ''' pasteable.
    ''' </summary>
    Sub popSJDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJDEL.Click
		Dim i, k, j As Integer
		TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
		sItteS(popupDEF1.popSENNO)
		If Sentaku(popupDEF1.popSENNO).JYU.numMAX > 0 Then 
			For i = 1 To Sentaku(popupDEF1.popSENNO).JYU.numMAX
				k = Sentaku(popupDEF1.popSENNO).JYU.intDnum(i)
				j = Sentaku(popupDEF1.popSENNO).JYU.intHnum(i)
				If k > 0 And j > 0 Then sOutKakutei2(2, popupDEF1.popSENNO, i, 0, k, j)
            Next
        End If
        Sentaku(popupDEF1.popSENNO).RemoveRange(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt)
        frmSJyugyo.grdSJyu_DEL()
        popSJCUT.Enabled = True 
		sfrmPaintALL()
    End Sub

    Sub popSJEDIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJEDIT.Click
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
		sItteS(popupDEF1.popSENNO)
        ' Hands the row to the dialog through the shared sjCRLT and sjEditFlg. ShowDialog blocks
        ' until the dialog closes, so the repaint reflects the edit.
        sjCRLT = Sentaku(popupDEF1.popSENNO).CRLT(popupDEF1.popSINDEX).Clones
		sjEditFlg.iSJFlg = 1 : sjEditFlg.iJJ = popupDEF1.popSINDEX : sjEditFlg.iSS = popupDEF1.popSENNO : sjEditFlg.iRFlg = 0 
		frmOTeachSEL.ShowDialog(Me)
		sfrmPaintALL()
    End Sub
	
	Sub popSJNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJNINS.Click
		If Sentaku(popupDEF1.popSENNO).intCRLTMAX >= 50 Then
			MsgBox("一つの選択合同展開ＴＴ授業に登録できるのは、40明細以下です", 64, "これ以上挿入できません") : Exit Sub 
		End If
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(popupDEF1.popSENNO)
        ' The array is declared with upper bound t minus f, which gives t minus f plus one
        ' elements; each element is replaced by a blank row. Example: a selection from 3 to 5 has
        ' bound 2, so three blank rows are inserted at index 3.
        Sentaku(popupDEF1.popSENNO).InsertRange(popupDEF1.MultiJINDEXf, Array.ConvertAll(New tblJYUGYO(popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf) {}, Function() New tblJYUGYO(True)))
		popSJCUT.Enabled = True 
		sfrmPaintALL()
    End Sub
		
	Sub popSJPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSJPASTE.Click
        If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            MsgBox("行のデータが格納されていません。" &
                "基本授業または選択授業で行のコピー操作を行ってください。", 0)
            Exit Sub
        End If
        ' CInt(True) is -1 in VB, so a nonzero start index adds popSINDEX minus 1, and index 0
        ' adds nothing. Example: 5 buffered rows at index 47 give 5 plus 46, which is 51, so the
        ' paste is refused; at index 46 the total is 50 and it goes ahead.
        If popupDEF1.PopJUGYOS.Length + (popupDEF1.popSINDEX + CInt(popupDEF1.popSINDEX > 0)) > 50 Then
            MsgBox("選択授業は50行までしか登録できません。選択授業の変更を中止します。", 0)
            Exit Sub
        End If
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(popupDEF1.popSENNO)
        ' The grid is updated before the buffered rows are written into the group, starting at
        ' popSINDEX.
        frmSJyugyo.grdSJyu_PASTE()
        Sentaku(popupDEF1.popSENNO).ConvertFromJyugyo(popupDEF1.PopJUGYOS, popupDEF1.popSINDEX)
		popSJCUT.Enabled = True 
		sfrmPaintALL()
    End Sub
	
	Sub popSACOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSACOPY.Click
		popSAPASTE.Enabled = True 
        ' The whole group is cloned, so later changes to the source do not leak into the buffer.
        popupDEF1.popSENTAKUA = Sentaku(popupDEF1.popSAINDEX).Clones
		popSACUT.Enabled = True 
		popSAINS.Text = "挿入" 
		popupDEF1.cutSAFLG = 1 
	End Sub
	
	Sub popSACUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSACUT.Click
		Dim i As Integer
		TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
		popSAPASTE.Enabled = True 
        popupDEF1.popSENTAKUA = Sentaku(popupDEF1.popSAINDEX).Clones
		popupDEF1.cutSAFLG = 1 
		On Error Resume Next 
		If Not (popupDEF1.popSAINDEX >= gintSJyugyo) Then 
			' The last group's picture is removed from frmSentakuA, because the count drops by
			' one. Groups then shift down exactly as rooms do.
			frmSentakuA.Controls.Remove(frmSentakuA.Picture1(gintSJyugyo))
			For i = popupDEF1.popSAINDEX + 1 To gintSJyugyo
				sItteS(i - 1)
                Sentaku(i - 1) = Sentaku(i).Clones
            Next i
            sItteS(gintSJyugyo)
            gintSJyugyo = gintSJyugyo - 1
		Else
			frmSentakuA.Controls.Remove(frmSentakuA.Picture1(gintSJyugyo))
			sItteS(gintSJyugyo)
			gintSJyugyo = gintSJyugyo - 1
		End If
		popSACUT.Enabled = False 
		popSAINS.Text = "挿入" 
		' If the current position is beyond the new count, this triggers frmSentakuA's Command3
		' handler before renumbering.
		If Not (popupDEF1.gcurPoint <= gintSJyugyo) Then frmSentakuA.Command3_Click(frmSentakuA._Command3_1, New System.EventArgs())
		ReNumSJyugyo(gintSJyugyo) : sJSSETALL(True) : sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' Removes the group without buffering it, and clears cutSAFLG so the next insert builds a
	''' blank group.
	''' </summary>
	Sub popSADEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSADEL.Click
		Dim i As Integer
		TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
		On Error Resume Next 
		If Not (popupDEF1.popSAINDEX >= gintSJyugyo) Then 
			frmSentakuA.Controls.Remove(frmSentakuA.Picture1(gintSJyugyo))
			For i = popupDEF1.popSAINDEX + 1 To gintSJyugyo
				sItteS(i - 1)
                Sentaku(i - 1) = Sentaku(i).Clones
            Next i
            sItteS(gintSJyugyo)
            gintSJyugyo = gintSJyugyo - 1
		Else
			frmSentakuA.Controls.Remove(frmSentakuA.Picture1(gintSJyugyo))
			sItteS(gintSJyugyo)
			gintSJyugyo = gintSJyugyo - 1
		End If
		popSACUT.Enabled = True 
		popSAINS.Text = "新規挿入" 
		popupDEF1.cutSAFLG = 0 
		If Not (popupDEF1.gcurPoint <= gintSJyugyo) Then frmSentakuA.Command3_Click(frmSentakuA._Command3_1, New System.EventArgs())
		ReNumSJyugyo(gintSJyugyo) : sJSSETALL(True) : sfrmPaintALL()
    End Sub
	
	Sub popSAINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAINS.Click
		Dim i As Integer
		On Error Resume Next 
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(gintSJyugyo + 1) : gintSJyugyo = gintSJyugyo + 1
		' The array grows to one slot past the new count. frmSentakuA is repainted before the
		' shift, while the slots still hold their old groups.
		ReDim Preserve Sentaku(gintSJyugyo + 1)
		On Error Resume Next 
		frmSentakuA.frmSentakuA_Paint(frmSentakuA)
		If Not (popupDEF1.popSAINDEX >= gintSJyugyo) Then 
			For i = gintSJyugyo To popupDEF1.popSAINDEX + 1 Step -1
				sItteS(i - 1)
				Sentaku(i) = Sentaku(i - 1).Clones
			Next i
		End If
		' A buffered group fills the freed slot; otherwise a blank group is numbered with the new
		' count and given placeholder names.
		If popupDEF1.cutSAFLG = 1 Then
            Sentaku(popupDEF1.popSAINDEX) = popupDEF1.popSENTAKUA.Clones
		Else
			Sentaku(popupDEF1.popSAINDEX) = New tblGOUDO(True)
			Sentaku(popupDEF1.popSAINDEX).intNum = gintSJyugyo
			Sentaku(popupDEF1.popSAINDEX).strName = "新規"
			Sentaku(popupDEF1.popSAINDEX).strName1 = "新規"
			Sentaku(popupDEF1.popSAINDEX).strName2 = "新規"
		End If
		popSACUT.Enabled = True 
		popSAINS.Text = "新規挿入" 
		popupDEF1.cutSAFLG = 0 
		ReNumSJyugyo(gintSJyugyo) : sJSSETALL(True) : sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' popSAINDEX is used directly as the combo's item index in frmSJyugyo.
	''' </summary>
	Sub popSAOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAOPEN.Click
		frmSJyugyo.Show
		frmSJyugyo.BringToFront
        frmSJyugyo.ComboS.SelectedIndex = popupDEF1.popSAINDEX
    End Sub
	
	Sub popSAPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popSAPASTE.Click
        Dim NO As Integer
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(popupDEF1.popSAINDEX)
        ' The slot's number is saved so that a repeat paste (flag 0) can keep it; on the first
        ' paste after a copy or cut, the buffered group's own number is used.
        NO = Sentaku(popupDEF1.popSAINDEX).intNum
        Sentaku(popupDEF1.popSAINDEX) = popupDEF1.popSENTAKUA.Clones
        If popupDEF1.cutSAFLG = 0 Then
            Sentaku(popupDEF1.popSAINDEX).intNum = NO
        End If
        popSACUT.Enabled = True
        popSAINS.Text = "新規挿入"
        popupDEF1.cutSAFLG = 0
        ReNumSJyugyo(gintSJyugyo) : sJSSETALL(True) : sfrmPaintALL()
    End Sub
	
	''' <summary>
	''' Mirrors the room copy for teachers: Teach, InTeach and InTeach2 are cloned into the buffers,
	''' and cutTFLG is set to 1.
	''' </summary>
	Sub popTCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popTCOPY.Click
		popTPASTE.Enabled = True 
		popupDEF1.popTeach = Teach(popupDEF1.popTINDEX).Clones
		popupDEF1.popInTeach = InTeach(popupDEF1.popTINDEX).Clones
		popupDEF1.popInTeach2 = InTeach2(popupDEF1.popTINDEX).Clones
		popTCUT.Enabled = True 
		popTINS.Text = "挿入" 
		popupDEF1.cutTFLG = 1 
	End Sub
End Class
