' Handles the main form's context-menu commands for three editable lists: classes (Class_Renamed
' with InClass and InClass2), lessons (Lesson with InLesson and InLesson2) and lesson rows (JUGYO,
' counted by gintJyugyo). The K items instead hand their work to grid methods on frmSetteiWZ2.
' popupDEF1 is the shared state: it holds the clicked index or selected row range, the clipboard
' copies, and the cut flags that decide whether the next insert or paste takes the clipboard.
' Every handler here that rewrites these arrays first raises TesuCNT and ItteCount and sets
' gintUpdateFlg to 1. All but the row paste then pass the affected indices to sItteC, sItteL or
' sItteJ before changing them, and every one finishes with sfrmPaintALL.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports NordaLix.MainAndSub

Partial Friend Class mdi2019
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Inserts a class at popCINDEX by growing the count, shifting the entries above it up one
	''' slot, and filling the freed slot. For example, with gintClass 3 and popCINDEX 1, the count
	''' becomes 4, the loop moves slot 3 to 4, 2 to 3 and 1 to 2, and slot 1 gets the new entry.
	''' </summary>
	Public Sub popCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCINS.Click
        ' Runtime errors below are skipped line by line, so a failing step in the shift or the
        ' fill does not stop the handler from reaching the renumber and repaint calls.
        On Error Resume Next
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        ' Called with the new last index before the count grows. The shift loop then passes each
        ' index from there down to popCINDEX, so each slot this handler overwrites is handed to
        ' sItteC first.
        Call sItteC(gintClass + 1)

        gintClass = gintClass + 1

        ' ReDim takes an upper bound, so each array keeps two spare slots above the new last
        ' index; Preserve keeps the existing entries in place.
        ReDim Preserve Class_Renamed(gintClass + 2)
        ReDim Preserve InClass(gintClass + 2)
        ReDim Preserve InClass2(gintClass + 2)

        On Error Resume Next
        ' The shift runs only when the insert point lies below the last index. It walks downward
        ' so each source slot is read before the next step overwrites it.
        If popupDEF1.popCINDEX < gintClass Then
            Dim i As Integer
            For i = gintClass To popupDEF1.popCINDEX + 1 Step -1
                Call sItteC(i - 1) '2012/12/13 はさみ

                Class_Renamed(i) = Class_Renamed(i - 1).Clones
                InClass(i) = InClass(i - 1).Clones
                InClass2(i) = InClass2(i - 1).Clones
            Next

        End If

        ' A set cut flag puts the clipboard class and its In data into the slot. Otherwise a blank
        ' class numbered with the new count, length 1 and the three "新規" names is created.
        If popupDEF1.cutCFLG = 1 Then
            Class_Renamed(popupDEF1.popCINDEX) = popupDEF1.popClass.Clones
            InClass(popupDEF1.popCINDEX) = popupDEF1.popInClass.Clones
            InClass2(popupDEF1.popCINDEX) = popupDEF1.popInClass2.Clones
            popupDEF1.cutCFLG = 0
        Else
            Class_Renamed(popupDEF1.popCINDEX) = New tblClass(True)
            Class_Renamed(popupDEF1.popCINDEX).intNum = gintClass
            Class_Renamed(popupDEF1.popCINDEX).strsCHOOL = gstrGakkoFLG
            Class_Renamed(popupDEF1.popCINDEX).iOPT.iNM = gintKihon.iNM.Clone
            Class_Renamed(popupDEF1.popCINDEX).intLEN = 1

            Class_Renamed(popupDEF1.popCINDEX).strName = "新規"
            Class_Renamed(popupDEF1.popCINDEX).strName1 = "新規"
            Class_Renamed(popupDEF1.popCINDEX).strName2 = "新規"

            InClass(popupDEF1.popCINDEX) = New tblIN(True)
            InClass2(popupDEF1.popCINDEX) = New tblIN2(True)
        End If
        ' Clearing the flag and restoring the caption means a later insert creates a blank class
        ' unless the flag is set to 1 again.
        popCCUT.Enabled = True
        popCINS.Text = "新規挿入"
        popupDEF1.cutCFLG = 0

        ' Renumbering runs before both repaint calls, so they see the entries in their shifted
        ' order.
        ReNumClass()
        sfrmPaintALL()
        updateCJAJS()
    End Sub
    ''' <summary>
    ''' Opens the class at gintCNO, not at popupDEF1.popCINDEX.
    ''' </summary>
    Public Sub popCOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCOPEN.Click
        frmClassA.P1DblClick(gintCNO)
    End Sub
    ''' <summary>
    ''' Overwrites the class at popCINDEX with the clipboard class, keeping the slot's old intNum in
    ''' i. In copy mode (cut flag 0), the old number comes back, the trimmed name gets "(複写)" and
    ''' the In data is reset. In cut mode, the clipboard's number and In data are kept.
    ''' </summary>
    Public Sub popCPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popCPASTE.Click
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteC(popupDEF1.popCINDEX) '2012/12/13 はさみ

        Dim i As Integer
        i = Class_Renamed(popupDEF1.popCINDEX).intNum
        Class_Renamed(popupDEF1.popCINDEX) = popupDEF1.popClass.Clones
        If popupDEF1.cutCFLG = 0 Then
            Class_Renamed(popupDEF1.popCINDEX).intNum = i
            Class_Renamed(popupDEF1.popCINDEX).strName = Trim(Class_Renamed(popupDEF1.popCINDEX).strName) + "(複写)"
            InClass(popupDEF1.popCINDEX) = New tblIN(True)
            InClass2(popupDEF1.popCINDEX) = New tblIN2(True)
        Else
            InClass(popupDEF1.popCINDEX) = popupDEF1.popInClass.Clones
            InClass2(popupDEF1.popCINDEX) = popupDEF1.popInClass2.Clones
        End If
        popCCUT.Enabled = True
        popCINS.Text = "新規挿入"
        popupDEF1.cutCFLG = 0
        ' Only cut mode can leave a number different from i. For example, pasting a cut class
        ' numbered 5 into a slot numbered 2 resets InClass(5) and InClass2(5), then renumbers.
        If Class_Renamed(popupDEF1.popCINDEX).intNum <> i Then
            InClass(Class_Renamed(popupDEF1.popCINDEX).intNum) = New tblIN(True)
            InClass2(Class_Renamed(popupDEF1.popCINDEX).intNum) = New tblIN2(True)
            ReNumClass()
        End If

        sfrmPaintALL()
        updateCJAJS()
    End Sub
    ''' <summary>
    ''' Clicking any of these three items runs no code.
    ''' </summary>
    Public Sub popITIRAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popITIRAN.Click
    End Sub
    Public Sub popITIRANK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popITIRANK.Click
    End Sub
    Public Sub popITIRANN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popITIRANN.Click
    End Sub
    ''' <summary>
    ''' Inserts the clipboard rows before MultiJINDEXf. For example, with two clipboard rows and
    ''' MultiJINDEXf 3, rows 3 and 4 become the pasted rows, old row 3 moves to 5, and gintJyugyo
    ''' grows by 2. The clipboard is left intact, so the same rows can be inserted again.
    ''' </summary>
    Public Sub popJCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCINS.Click
        If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            MsgBox("行のデータが格納されていません。基本授業または選択授業で行のコピー操作を行ってください。")
        Else
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            gintUpdateFlg = 1
            ' Whole-list row changes pass 0 to sItteJ; the single-row edit passes the row index
            ' instead.
            Call sItteJ(0) '2012/12/13 はさみ
            ' The ArrayList supplies InsertRange, and ToArray with the element type turns the
            ' result back into a tblJYUGYO array that replaces JUGYO.
            Dim alJyugyo As New ArrayList(New tblJYUGYO() {})
            alJyugyo.AddRange(JUGYO)
            alJyugyo.InsertRange(popupDEF1.MultiJINDEXf, popupDEF1.PopJUGYOS)
            JUGYO = DirectCast(alJyugyo.ToArray(GetType(tblJYUGYO)), tblJYUGYO())

            gintJyugyo = gintJyugyo + popupDEF1.PopJUGYOS.Length
            popupDEF1.cutJFLG = 0
            popJCUT.Enabled = True
            popupDEF1.cutJFLG = 0
            ' The rows are renumbered and sJSSETALL runs before the lesson-row form's double-click
            ' and paint handlers, so those handlers read the updated list.
            ReNumJyugyo()
            sJSSETALL(True)
            frmJyugyo.frmJyugyo_DoubleClick(frmJyugyo, New System.EventArgs())
            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
            sfrmPaintALL()
        End If
    End Sub
    ''' <summary>
    ''' Copies rows MultiJINDEXf through MultiJINDEXt to the clipboard only when the selection
    ''' starts at or below gintJyugyo, the last row index; otherwise it shows a message. ReDim sets
    ''' the upper bound to t minus f, so f 2 and t 4 give three slots. These are first filled with
    ''' blank rows and then overwritten with JUGYO(2) to JUGYO(4).
    ''' </summary>
    Public Sub popJCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCOPY.Click
        '授業コピー/////////////////////////////////////////////////////////////////////////////////////
        If popupDEF1.MultiJINDEXf <= gintJyugyo OrElse (popupDEF1.MultiJINDEXt <= gintJyugyo AndAlso popupDEF1.popJINDEX <= gintJyugyo) Then
            ReDim Preserve popupDEF1.PopJUGYOS(popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf)
            popupDEF1.PopJUGYOS = Array.ConvertAll(popupDEF1.PopJUGYOS, Function(x) New tblJYUGYO(True))
            popJPASTE.Enabled = True
            popJCINS.Enabled = True
            Dim j As Integer
            j = 0
            Dim r As Integer
            For r = popupDEF1.MultiJINDEXf To popupDEF1.MultiJINDEXt
                popupDEF1.PopJUGYOS(j) = JUGYO(r).Clones
                j = j + 1
            Next r
            popJCUT.Enabled = True
            ' Copy leaves the row cut flag at 0; the cut handler sets it to 1.
            popupDEF1.cutJFLG = 0
        Else
            MsgBox("空白の授業はコピーできません", , "授業のコピー")
        End If
        '授業コピー/////////////////////////////////////////////////////////////////////////////////////
    End Sub
    ''' <summary>
    ''' Re-evaluated each time the menu opens, so the paste and insert-copied items are enabled only
    ''' while the clipboard holds at least one row.
    ''' </summary>
    Private Sub popupJyugyo_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupJyugyo.Opening
        If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            popJPASTE.Enabled = False
            popJCINS.Enabled = False
        Else
            popJPASTE.Enabled = True
            popJCINS.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Moves the selected rows to the clipboard as copy does, then removes them from JUGYO. For
    ''' example, f 2 and t 4 remove three rows and lower gintJyugyo by 3. No blank-selection check
    ''' is made here, unlike copy.
    ''' </summary>
    Public Sub popJCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJCUT.Click
        ReDim Preserve popupDEF1.PopJUGYOS(popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf)
        popupDEF1.PopJUGYOS = Array.ConvertAll(popupDEF1.PopJUGYOS, Function(x) New tblJYUGYO(True))
        popJPASTE.Enabled = True
        popJCINS.Enabled = True
        Dim j As Integer
        Dim nwj As tblJYUGYO
        j = 0
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0) '2012/12/13 はさみ

        popJPASTE.Enabled = True
        popJCINS.Enabled = True

        popupDEF1.cutJFLG = 1

        Dim r As Integer
        For r = popupDEF1.MultiJINDEXf To popupDEF1.MultiJINDEXt
            popupDEF1.PopJUGYOS(j) = JUGYO(r).Clones

            ' Runs per row while JUGYO(r) is still the row being cut, because the removal happens
            ' only after this loop.
            Call komaCHK.sOutJ(r)

            ' The row's CRLT is painted through a copy made by tJYUGYOClones, not through the
            ' JUGYO entry itself.
            nwj = tJYUGYOClones(JUGYO(r))
            sfrmPaintCRLT(nwj)

            j = j + 1
        Next r

        Dim alJYUGYO As New ArrayList(New tblJYUGYO() {})
        alJYUGYO.AddRange(JUGYO)
        ' The count t minus f plus 1 covers both ends of the selection, matching the size of the
        ' clipboard array.
        alJYUGYO.RemoveRange(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf + 1)
        JUGYO = DirectCast(alJYUGYO.ToArray(GetType(tblJYUGYO)), tblJYUGYO())

        gintJyugyo = gintJyugyo - (popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf + 1)

        sJSSETALL(True)
        frmJyugyo.grdJyu_ALL()
        frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Deletes the selected rows without touching the clipboard. The count is clamped at zero: with
    ''' gintJyugyo 1, deleting three rows gives -2, which becomes 0.
    ''' </summary>
    Public Sub popJDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJDEL.Click
        Dim emptyJyugyo As New tblJYUGYO(True)
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0) '2012/12/13 はさみ

        RemoveJYUGYO(popupDEF1.MultiJINDEXf, popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf + 1)
        gintJyugyo = gintJyugyo - (popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf + 1)
        If gintJyugyo < 0 Then gintJyugyo = 0
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Opens frmOTeachSEL for one row. Before the modal dialog opens, it sets sjCRLT to a copy of
    ''' the row's CRLT and sets sjEditFlg with the row index in iJJ and zeros elsewhere; the list is
    ''' repainted after the dialog closes.
    ''' </summary>
    Public Sub popJEDIT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJEDIT.Click
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(popupDEF1.popJINDEX) '2012/12/13 はさみ

        sjCRLT = JUGYO(popupDEF1.popJINDEX).CRLT.Clones
        sjEditFlg.iSJFlg = 0 : sjEditFlg.iJJ = popupDEF1.popJINDEX : sjEditFlg.iSS = 0 : sjEditFlg.iRFlg = 0

        ' The RowCount test keeps the Item call inside the grid when the row index is past its
        ' last row.
        If frmJyugyo.Visible AndAlso frmJyugyo.grdJyu.RowCount > popupDEF1.popJINDEX Then
            frmJyugyo.grdJyu.ClearSelection()
            frmJyugyo.grdJyu.Item(1, popupDEF1.popJINDEX).Selected = True
        End If


        frmOTeachSEL.ShowDialog(Me)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Inserts one blank row per selected index. Since the insert position rises with j, the blanks
    ''' sit together from f to t; for example, f 2 and t 3 place blanks at 2 and 3 and push old row
    ''' 2 to 4.
    ''' </summary>
    Public Sub popJNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJNINS.Click
        '２＊３　新規挿入
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteJ(0) '2012/12/13 はさみ

        Dim alJyugyo As New ArrayList(New tblJYUGYO() {})
        alJyugyo.AddRange(JUGYO)
        Dim j As Integer
        For j = popupDEF1.MultiJINDEXf To popupDEF1.MultiJINDEXt
            alJyugyo.Insert(j, New tblJYUGYO(True))
        Next j
        JUGYO = DirectCast(alJyugyo.ToArray(GetType(tblJYUGYO)), tblJYUGYO())

        gintJyugyo = gintJyugyo + popupDEF1.MultiJINDEXt - popupDEF1.MultiJINDEXf + 1
        popJCUT.Enabled = True
        popupDEF1.cutJFLG = 0
        ReNumJyugyo()
        sJSSETALL(True)
        frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Overwrites rows starting at popJINDEX with the clipboard rows instead of inserting them. For
    ''' example, with a 10-row array, popJINDEX 8 and three rows, 8 plus 3 exceeds 10, so JUGYO is
    ''' grown. Rows 8, 9 and 10 are filled, and gintJyugyo is raised to 10 if it was lower.
    ''' </summary>
    Public Sub popJPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popJPASTE.Click
        If popupDEF1.PopJUGYOS Is Nothing OrElse popupDEF1.PopJUGYOS.Length = 0 Then
            MsgBox("行のデータが格納されていません。")
        Else
            TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
            gintUpdateFlg = 1

            Dim j As Integer
            If popupDEF1.popJINDEX + popupDEF1.PopJUGYOS.Length > JUGYO.Length Then
                ' The upper bound popJINDEX plus the clipboard length leaves one slot beyond the
                ' last pasted row. The following loop sets up every entry whose iOPT.iNM is still
                ' Nothing, which includes the newly added slots.
                ReDim Preserve JUGYO(popupDEF1.popJINDEX + popupDEF1.PopJUGYOS.Length)
                For j = 0 To JUGYO.Length - 1
                    If JUGYO(j).iOPT.iNM Is Nothing Then JUGYO(j).Initialize()
                Next
            End If

            Array.ForEach(popupDEF1.PopJUGYOS, Sub(x) JUGYO(popupDEF1.popJINDEX + Array.IndexOf(popupDEF1.PopJUGYOS, x)) = x.Clones)
            ' Rows pasted past the last lesson become lessons, numbered as the insert items do.
            If popupDEF1.popJINDEX + popupDEF1.PopJUGYOS.Length - 1 > gintJyugyo Then
                gintJyugyo = popupDEF1.popJINDEX + popupDEF1.PopJUGYOS.Length - 1
                ReNumJyugyo()
            End If

            sJSSETALL(True)

            popJCUT.Enabled = True
            popupDEF1.cutJFLG = 0

            frmJyugyo.grdJyu_ALL()

            frmJyugyo.frmJyugyo_Paint(frmJyugyo, True)

            sfrmPaintALL()
        End If
    End Sub
    ''' <summary>
    ''' Asks how many classes each split should hold. A cancelled prompt, non-numeric text, zero or
    ''' a negative value returns without calling grdjyu_BUN, which receives the string as entered.
    ''' </summary>
    Public Sub popkbun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popkbun.Click
        Dim strTansuu As String

        strTansuu = InputBox("何クラス毎に分割しますか？", "行の分割")
        If IsNumeric(strTansuu) = True Then
            If strTansuu = "" Or CShort(strTansuu) <= 0 Then Exit Sub
        Else
            Exit Sub
        End If
        Call frmSetteiWZ2.grdjyu_BUN(strTansuu)
    End Sub
    ''' <summary>
    ''' Insert-copied is composed of the grid insert and paste calls, and the cut item below of copy
    ''' then delete, so each combined item mirrors its two single items in order.
    ''' </summary>
    Public Sub popKCINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCINS.Click
        Call frmSetteiWZ2.grdjyu_INS()
        Call frmSetteiWZ2.grdjyu_PASTE()
        popKCUT.Enabled = True
    End Sub
    Public Sub popKCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCOPY.Click
        Call frmSetteiWZ2.grdjyu_COPY()
    End Sub
    Public Sub popKCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKCUT.Click
        Call frmSetteiWZ2.grdjyu_COPY()
        Call frmSetteiWZ2.grdjyu_DEL()
    End Sub
    Public Sub popKDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKDEL.Click
        Call frmSetteiWZ2.grdjyu_DEL()
    End Sub
    Public Sub popKNINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKNINS.Click
        Call frmSetteiWZ2.grdjyu_INS()
        popKCUT.Enabled = True
    End Sub
    Public Sub popKPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popKPASTE.Click
        Call frmSetteiWZ2.grdjyu_PASTE()
        popKCUT.Enabled = True
    End Sub
    ''' <summary>
    ''' Unlike the class and row copies, this sets the lesson cut flag to 1. So the next lesson
    ''' insert places the clipboard lesson rather than a blank one, and the next paste keeps the
    ''' clipboard's number and In data.
    ''' </summary>
    Public Sub popLCOPY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLCOPY.Click
        popLPASTE.Enabled = True

        popupDEF1.popLesson = Lesson(popupDEF1.popLINDEX).Clones
        popupDEF1.popInLesson = InLesson(popupDEF1.popLINDEX).Clones
        popupDEF1.popInLesson2 = InLesson2(popupDEF1.popLINDEX).Clones
        popLCUT.Enabled = True
        popLINS.Text = "挿入"
        popupDEF1.cutLFLG = 1
    End Sub
    ''' <summary>
    ''' Copies the lesson to the clipboard, then closes the gap. For example, with gintLesson 5 and
    ''' popLINDEX 2, slots 3, 4 and 5 move down to 2, 3 and 4, and the count becomes 4; slot 5 is
    ''' not cleared.
    ''' </summary>
    Public Sub popLCUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLCUT.Click

        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        popLPASTE.Enabled = True

        popupDEF1.popLesson = Lesson(popupDEF1.popLINDEX).Clones
        popupDEF1.popInLesson = InLesson(popupDEF1.popLINDEX).Clones
        popupDEF1.popInLesson2 = InLesson2(popupDEF1.popLINDEX).Clones
        popupDEF1.cutLFLG = 1

        On Error Resume Next
        ' When the clicked lesson is the last one, nothing shifts and only the count drops.
        If popupDEF1.popLINDEX < gintLesson Then
            Dim i As Integer
            For i = popupDEF1.popLINDEX + 1 To gintLesson
                Call sItteL(i - 1) '2012/12/13 はさみ

                Lesson(i - 1) = Lesson(i).Clones
                InLesson(i - 1) = InLesson(i).Clones
                InLesson2(i - 1) = InLesson2(i).Clones
            Next i
            Call sItteL(gintLesson) '2012/12/13 はさみ
            gintLesson = gintLesson - 1
        Else
            Call sItteL(gintLesson) '2012/12/13 はさみ
            gintLesson = gintLesson - 1
        End If

        popLCUT.Enabled = False

        popLINS.Text = "挿入"

        ' When gcurPoint now lies past the last lesson, the first-lesson form's Command3 handler
        ' is run with _Command3_1 as sender.
        If popupDEF1.gcurPoint > gintLesson Then
            frmLessonA.Command3_Click(frmLessonA._Command3_1, New System.EventArgs())
        End If

        ' The open frmLessonS child is found by name and its Form_DblClick is called late-bound,
        ' which compiles only because Option Strict is Off.
        Dim i_Form As Object
        For Each i_Form In Me.MdiChildren
            If "frmLessonS" = i_Form.Name Then
                i_Form.Form_DblClick()
                Exit For
            End If
        Next
        i_Form = Nothing

        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Shifts lessons down exactly as the cut handler does but leaves the clipboard alone. Unlike
    ''' cut, it clears the cut flag, re-enables cut and renumbers the lessons afterward.
    ''' </summary>
    Public Sub popLDEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLDEL.Click

        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        On Error Resume Next
        If popupDEF1.popLINDEX < gintLesson Then
            Dim i As Integer
            For i = popupDEF1.popLINDEX + 1 To gintLesson
                Call sItteL(i - 1) '2012/12/13 はさみ

                Lesson(i - 1) = Lesson(i).Clones
                InLesson(i - 1) = InLesson(i).Clones
                InLesson2(i - 1) = InLesson2(i).Clones
            Next i
            Call sItteL(gintLesson) '2012/12/13 はさみ
            gintLesson = gintLesson - 1
        Else
            Call sItteL(gintLesson) '2012/12/13 はさみ
            gintLesson = gintLesson - 1
        End If
        popLCUT.Enabled = True
        popLINS.Text = "新規挿入"
        popupDEF1.cutLFLG = 0
        If popupDEF1.gcurPoint > gintLesson Then
            frmLessonA.Command3_Click(frmLessonA._Command3_1, New System.EventArgs())
        End If
        Call ReNumLesson()
        sfrmPaintALL()
    End Sub
    ''' <summary>
    ''' Inserts a lesson at popLINDEX in the same way as the class insert. Here the arrays keep one
    ''' spare slot, and each ReDim is followed by its InitTb call over the whole array before the
    ''' shift reads from it.
    ''' </summary>
    Public Sub popLINS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLINS.Click
        On Error Resume Next
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1

        Call sItteL(gintLesson + 1) '2012/12/13 はさみ

        gintLesson = gintLesson + 1

        ReDim Preserve Lesson(gintLesson + 1)
        Call InitTbLesson(Lesson)
        ReDim Preserve InLesson(gintLesson + 1)
        Call InitTbIN(InLesson)
        ReDim Preserve InLesson2(gintLesson + 1)
        Call InitTbIN2(InLesson2)

        On Error Resume Next
        If popupDEF1.popLINDEX < gintLesson Then
            Dim i As Integer
            For i = gintLesson To popupDEF1.popLINDEX + 1 Step -1
                Call sItteL(i - 1) '2012/12/13 はさみ

                Lesson(i) = Lesson(i - 1).Clones
                InLesson(i) = InLesson(i - 1).Clones
                InLesson2(i) = InLesson2(i - 1).Clones
            Next
        End If

        ' The flag is 1 after either a lesson copy or a cut, so either one makes this insert place
        ' the clipboard lesson and its In data.
        If popupDEF1.cutLFLG = 1 Then
            Lesson(popupDEF1.popLINDEX) = popupDEF1.popLesson.Clones
            InLesson(popupDEF1.popLINDEX) = popupDEF1.popInLesson.Clones
            InLesson2(popupDEF1.popLINDEX) = popupDEF1.popInLesson2.Clones
            popupDEF1.cutLFLG = 0
        Else
            Lesson(popupDEF1.popLINDEX) = New tblLesson(True)
            Lesson(popupDEF1.popLINDEX).intNum = gintLesson
            Lesson(popupDEF1.popLINDEX).strsCHOOL = gstrGakkoFLG
            Lesson(popupDEF1.popLINDEX).iOPT.iNM = gintKihon.iNM.Clone

            Lesson(popupDEF1.popLINDEX).intLEN = 1

            Lesson(popupDEF1.popLINDEX).strName = "新規"
            Lesson(popupDEF1.popLINDEX).strName1 = "新規"
            Lesson(popupDEF1.popLINDEX).strName2 = "新規"

            InLesson(popupDEF1.popLINDEX) = New tblIN(True)
            InLesson2(popupDEF1.popLINDEX) = New tblIN2(True)
        End If
        popLCUT.Enabled = True
        popLINS.Text = "新規挿入"
        popupDEF1.cutLFLG = 0

        ' After renumbering, sJSSETALL runs before the repaint, as in the row handlers.
        Call ReNumLesson()
        sJSSETALL(True)
        sfrmPaintALL()
    End Sub
    Public Sub popLOPEN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLOPEN.Click
        ' Opens the lesson by running the first-lesson form's double-click handler with the
        ' picture box at popLINDEX as sender.
        frmLessonA.Picture1_DoubleClick(frmLessonA.Picture1(popupDEF1.popLINDEX), New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Overwrites the lesson at popLINDEX with the clipboard lesson. When the cut flag is 0, it
    ''' keeps the slot's old number, appends "(複写)" and resets the In data. When the flag is 1, as
    ''' after a lesson copy or cut, it takes the clipboard's number and In data.
    ''' </summary>
    Public Sub popLPASTE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles popLPASTE.Click
        TesuCNT = TesuCNT + 1 : ItteCount = ItteCount + 1
        gintUpdateFlg = 1
        Call sItteL(popupDEF1.popLINDEX) '2012/12/13 はさみ

        Dim i As Integer
        i = Lesson(popupDEF1.popLINDEX).intNum
        Lesson(popupDEF1.popLINDEX) = popupDEF1.popLesson.Clones
        If popupDEF1.cutLFLG = 0 Then
            Lesson(popupDEF1.popLINDEX).intNum = i
            Lesson(popupDEF1.popLINDEX).strName = Trim(Lesson(popupDEF1.popLINDEX).strName) + "(複写)"
            InLesson(popupDEF1.popLINDEX) = New tblIN(True)
            InLesson2(popupDEF1.popLINDEX) = New tblIN2(True)
        Else
            InLesson(popupDEF1.popLINDEX) = popupDEF1.popInLesson.Clones
            InLesson2(popupDEF1.popLINDEX) = popupDEF1.popInLesson2.Clones
        End If
        popLCUT.Enabled = True
        popLINS.Text = "新規挿入"
        popupDEF1.cutLFLG = 0

        ' This is indexed by the clipboard lesson's intNum, not by the target slot, and it runs
        ' only when that number lies past the last lesson, so no lesson's In data is emptied.
        If popupDEF1.popLesson.intNum > gintLesson Then
            InLesson(popupDEF1.popLesson.intNum) = New tblIN(True)
            InLesson2(popupDEF1.popLesson.intNum) = New tblIN2(True)
        End If

        Call ReNumLesson()

        sfrmPaintALL()
    End Sub
End Class
