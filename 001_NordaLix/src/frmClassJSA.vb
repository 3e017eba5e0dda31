' Builds a read-only grid with one row per class and one column per lesson, after a class-name
' column and a total column, showing the hours of regular lessons and of selection-group (選択)
' lessons. When the form is shown it sizes itself and calls frmClassJSA_Paint, which rebuilds the
' whole grid, fills each class's total through fCJcheck and then calls prnClsJYUGYO for that row.
' prnClsJYUGYO matches classes against the shared field cNO, which Paint sets as its loop
' variable, so rows are meant to be filled from inside Paint's class loop. Double-click, Enter or
' Space on a class row opens or raises the per-class form frmClassJS.
Option Strict Off
Option Explicit On
Friend Class frmClassJSA
	Inherits System.Windows.Forms.Form
	
	Dim GrdFlg As Integer
	Dim SNo As Integer
	''' <summary>
	''' Lesson loop variable of Paint; lesson k always sits in grid column k + 1.
	''' </summary>
	Dim lNO As Integer
	''' <summary>
	''' Class loop variable of Paint, also read by prnClsJYUGYO to pick entries, so it must equal
	''' the row index passed as RIn.
	''' </summary>
	Dim cNO As Integer
	Dim JNO As Integer
    Dim rNO As Integer
	
	Dim fonSZ As Single
	Dim fonSZW As Single
	
	Dim DwnFlg As Integer
	Dim pX As Single
	Dim pY As Single
	Dim pXX As Single
	Dim pYY As Single
    ''' <summary>
    ''' Stays False until the form is first shown, so Resize does nothing before the grid has been
    ''' sized and filled.
    ''' </summary>
    Dim sFin As Boolean = False
	''' <summary>
	''' Makes the form an MDI child of mdi2019 and shows that parent window.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
		
		
		'フォーム./ｺﾝﾄﾛｰﾙ初期設定処理
        Me.MdiParent = mdi2019
        mdi2019.Show()
		
	End Sub
	
	''' <summary>
	''' Fills grid row RIn with selection-group hours first and then adds regular lessons on top.
	''' Entries are matched against the field cNO, not RIn.
	''' </summary>
	Public Sub prnClsJYUGYO(ByVal RIn As Integer)
		'総計
		Dim zSum As Integer
		' A failing statement is skipped and the rest of the row is still filled.
		On Error Resume Next
		
		'ｸﾗｽごとの授業と総合計を表示する（教科割と受け持ち時数）
        Dim iA As Integer
		Dim jZsk As Integer
        Dim ziSKP As Integer = 0
		' Indexed by lesson number. It sums, over all selection groups, each group's largest
		' flagged count for that lesson.
		Dim zC(定義.gintLesson + 1) As Integer 'X軸に付ける時数
		Dim zDNM2(定義.gintLesson + 1) As String 'X軸に付ける名前
		
		Dim zCNO() As String 'X軸に付ける名前(選択)
		Dim zP2() As Integer '授業合計(選択)
        Dim zZsk As Integer
		
        Dim CrsN As Integer
        Dim iB As Integer
        Dim zSKP As Integer
		Dim zAB1 As Integer
		Dim zAB2 As Integer
        Dim jNum As Integer
        Dim jNum0 As Integer
        Dim jNumX As Integer
		Dim RES As Object
		Dim pS As String
        '選択2013
        Dim Sjk As Integer
        Dim ps2 As String
		Dim k As Integer
		
		jZsk = 定義.gintSJyugyo
		
		
		' 選択 2013
		
		For Sjk = 1 To jZsk
			zAB1 = 0
			zAB2 = Sentaku(Sjk).intCRLTMAX
			
            For iA = 1 To zAB2
                If Sentaku(Sjk).CRLT(iA).intC = 0 Or Sentaku(Sjk).CRLT(iA).intC > gintClass Then
                    zAB1 = Sjk
                    Exit For
                End If

                If Sentaku(Sjk).CRLT(iA).intR = 0 Or Sentaku(Sjk).CRLT(iA).intR > gintRoom Then
                    zAB1 = Sjk
                    Exit For
                End If

                If Sentaku(Sjk).CRLT(iA).intL = 0 Or Sentaku(Sjk).CRLT(iA).intL > gintLesson Then
                    zAB1 = Sjk
                    Exit For
                End If

                If Sentaku(Sjk).CRLT(iA).intT = 0 Or Sentaku(Sjk).CRLT(iA).intT > gintTeach Then
                    zAB1 = Sjk
                    Exit For
                End If

            Next iA
			
            zZsk = 0
            ps2 = ""
            ' The per-group buffers are cleared for each group, so zP2 only reflects the current
            ' group.
            Erase zP2
            Erase zCNO
            ReDim zP2(定義.gintLesson + 1)
            ReDim zCNO(定義.gintLesson + 1)
			zSKP = Sentaku(Sjk).intCRLTMAX
			
			For CrsN = 1 To zSKP
                ' Only groups that contain class cNO are used. The inner loop then walks every
                ' entry of the group, whatever its class, and writes into this row.
                If Sentaku(Sjk).CRLT(CrsN).intC = cNO Then
                    zZsk = 0

                    'クラス数がSentaku
                    zAB2 = Sentaku(Sjk).intCRLTMAX
                    For iA = 1 To zAB2
                        ' The walk stops at the first entry whose teacher, lesson or room is out
                        ' of range, so later entries of the group are not shown.
                        If Sentaku(Sjk).CRLT(iA).intT <= 0 Or Sentaku(Sjk).CRLT(iA).intT > gintTeach Then Exit For
                        If Sentaku(Sjk).CRLT(iA).intL <= 0 Or Sentaku(Sjk).CRLT(iA).intL > gintLesson Then Exit For
                        If Sentaku(Sjk).CRLT(iA).intR <= 0 Or Sentaku(Sjk).CRLT(iA).intR > gintRoom Then Exit For


                        grdJyu.Item(1 + Sentaku(Sjk).CRLT(iA).intL, RIn).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

                        grdJyu.Item(1 + Sentaku(Sjk).CRLT(iA).intL, RIn).Value = Trim(Sentaku(Sjk).strName)
                        jNum = 0
                        jNum0 = 0
                        jNumX = 0

                        ' jNumX counts "○" marks among the first numMAX characters of jFlg; for
                        ' example "○○ ○" with numMAX 4 gives 3.
                        If Sentaku(Sjk).JYU.numMAX > 0 Then
                            For iB = 1 To Sentaku(Sjk).JYU.numMAX
                                If Mid(New String(Sentaku(Sjk).CRLT(iA).jFlg), iB, 1) = "○" Then
                                    jNumX = jNumX + 1
                                    If Sentaku(Sjk).JYU.intJnum(iB) <> jNum0 Then
                                        jNum = jNum + 1
                                        jNum0 = Sentaku(Sjk).JYU.intJnum(iB)
                                    End If
                                End If
                            Next iB
                        End If

                        If jNumX > 0 Then
                            'グリッド幅
                            grdJyu.Columns(1 + Sentaku(Sjk).CRLT(iA).intL).Width = 45 / GSngSysFntHRatio
                            '時数スペース計算
                            zCNO(Sentaku(Sjk).CRLT(iA).intL) = Trim(Sentaku(Sjk).strName)
                            ' If one lesson appears in several entries of the group, the largest
                            ' count is kept, not the sum.
                            If jNumX > zP2(Sentaku(Sjk).CRLT(iA).intL) Then zP2(Sentaku(Sjk).CRLT(iA).intL) = jNumX
                        End If

                    Next iA

                    zSum = zSum + Sentaku(Sjk).JYU.numMAX

                End If
            Next CrsN

            ' Folds this group into the lesson totals. For example, group A with 3 and group B
            ' with 2 on lesson 3 give zC(3) = 5 and zDNM2(3) = " A B".
            For k = 1 To gintLesson
                If zP2(k) > 0 Then
                    zC(k) += zP2(k)
                    zDNM2(k) = zDNM2(k) & " " & zCNO(k)

                End If


            Next k
		Next Sjk
		
		
		'ｸﾗｽ教科(合計)表示
		For k = 1 To gintLesson
			If zC(k) > 0 Then
				
                ' Str adds a leading space, so the example becomes " 5 ( A B)". Lessons whose
                ' count stayed 0 keep only the group name written earlier.
                grdJyu.Item(k + 1, RIn).Value = Str(zC(k)) & " (" & zDNM2(k) & ")"
			End If
			
		Next k
		'ｸﾗｽ教科(合計)表示
		For iB = 1 To gintJyugyo 'クラス１
			' Regular lessons of this class are added to whatever the selection pass left in the
			' cell.
			If JUGYO(iB).CRLT.intC = cNO Then
				If JUGYO(iB).CRLT.intT <= 0 Or JUGYO(iB).CRLT.intT > gintTeach Then GoTo NEXTIB
				If JUGYO(iB).CRLT.intL <= 0 Or JUGYO(iB).CRLT.intL > gintLesson Then GoTo NEXTIB
				If JUGYO(iB).CRLT.intR <= 0 Or JUGYO(iB).CRLT.intR > gintRoom Then GoTo NEXTIB
                jNum = 0: jNum0 = 0

                If JUGYO(iB).JYU.numMAX > 0 Then
                    For iA = 1 To JUGYO(iB).JYU.numMAX
                        If JUGYO(iB).JYU.intJnum(iA) <> jNum0 Then
                            jNum = jNum + 1
                            jNum0 = JUGYO(iB).JYU.intJnum(iA)
                        End If
                    Next iA

                    grdJyu.Columns(1 + JUGYO(iB).CRLT.intL).Width = 45 / GSngSysFntHRatio

                    '授業名目を採取
                    CrsN = 0
                    pS = ""
                    If grdJyu.Item(1 + JUGYO(iB).CRLT.intL, RIn).Value <> "" Then
                        ' The first three characters hold the earlier total: " 5 ( A B)" reads 5.
                        ' A cell holding only a group name fails to parse and CrsN becomes 0. A
                        ' total of three or more digits is read truncated, " 123" giving 12.
                        If Integer.TryParse(Strings.Left(grdJyu.Item(1 + JUGYO(iB).CRLT.intL, RIn).Value, 3), CrsN) Then
                            RES = Split(grdJyu.Item(1 + JUGYO(iB).CRLT.intL, RIn).Value, " (")
                            If UBound(RES) > 0 Then
                                pS = " (" & Str(JUGYO(iB).JYU.numMAX) & " + " + RES(1)
                            End If
                        End If
                    End If

                    ' Continuing the example, 2 hours on that cell give " 7 ( 2 +  A B)". A plain
                    ' cell " 2" plus 3 hours becomes " 5", since without " (" no breakdown is
                    ' kept.
                    grdJyu.Item(1 + JUGYO(iB).CRLT.intL, RIn).Value = Str(CrsN + JUGYO(iB).JYU.numMAX) & pS
                    zSum = zSum + JUGYO(iB).JYU.numMAX
                End If

NEXTIB:
            End If
        Next iB
		
		' The grid is re-enabled and shown after each row, even if a statement above failed.
		grdJyu.Enabled = True
		grdJyu.Visible = True
	End Sub
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		frmClassJSA_Paint(Me)
	End Sub
	
	''' <summary>
	''' Runs on Shown, not Load, so it fires once the form is on screen and then enables Resize.
	''' </summary>
	Private Sub frmClassJSA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        sFin = True
        grdJyu.IsReadOnly = True
		Me.Width = 800.0 / GSngSysFntHRatio
		Me.Height = 360.0 / GSngSysFntHRatio
		
        frmClassJSA_Paint(Me)
		
		' The guide text is shown only while MESfrmClassJSA is 0, then the flag is set so it is
		' not shown again.
		If MESfrmClassJSA = 0 Then
			gstrGuideMES(1) = "登録されている授業や選択・合同・展開・ＴＴ授業の時数を全クラス一覧出来ます。過不足の表示はありません。" & vbCr & vbCr & "ダブルクリックしてクラスの詳細ウインドウを開き内訳の明細を確認し編集を行います"
			gintGuideFLG = 1
			frmAutoReport.Visible = True
			gintGuideNum = 0
			
			MESfrmClassJSA = 1
		End If
		
		
	End Sub
	
    ''' <summary>
    ''' Rebuilds the whole grid from the lesson, class and selection data, so it can be called
    ''' again, for example by Command2, to refresh after edits.
    ''' </summary>
    Public Sub frmClassJSA_Paint(ByVal eventSender As Object)

        ' isRunning is a per-instance Static flag that drops any call made while a rebuild is running. On
        ' Error Resume Next lets execution reach the reset to False even after an error.
        Static isRunning As Boolean
        If isRunning Then Exit Sub
        isRunning = True

        Me.SuspendLayout()

        'zSKp数がSentaku
        'zSKp2数がJyugyo
        '全クラスの教科開始(時間割)
        Dim i As Integer
        Dim j As Integer
        Dim zSKP As Integer
        Dim zSKP2 As Integer

        Dim p As Integer
        Dim ZS As Integer
        Dim TM As Integer
        On Error Resume Next
        ' Shrinking to one column and row first discards old cells and their styles before the new
        ' size is set.
        grdJyu.ColumnCount = 1
        grdJyu.RowCount = 1


        grdJyu.ColumnCount = 2 + gintLesson
        grdJyu.RowCount = 1 + gintClass

        'ﾍｯﾀﾞｰの作成

        FandS.DGVRowH(grdJyu, 16)
        FandS.DGVHead(grdJyu)
        FandS.DGVWrap(grdJyu)

        grdJyu.Columns(0).Width = 53 / GSngSysFntHRatio
        grdJyu.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdJyu.Columns(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        grdJyu.Columns(1).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control

        grdJyu.Columns(0).Frozen = True
        grdJyu.Columns(1).Frozen = True
        'ﾍｯﾀﾞｰの作成
        grdJyu.Item(0, 0).Value = "クラス名"
        grdJyu.Item(1, 0).Value = "合計"
        grdJyu.Columns(1).Width = 33 / GSngSysFntHRatio


        For lNO = 1 To gintLesson
            grdJyu.Item(lNO + 1, 0).Value = Trim(Lesson(lNO).strName)
            grdJyu.Columns(1 + lNO).Width = 45 / GSngSysFntHRatio
        Next

        For cNO = 1 To gintClass
            grdJyu.Item(0, cNO).Value = Trim(Class_Renamed(cNO).strName)

            '各クラスの総合計の色と時数を表示しておく
            TM = fCJcheck(cNO, ZS, zSKP, p, zSKP2) '総数と不足数を返す
            If TM > 0 Then
                grdJyu.Item(1, cNO).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            ElseIf TM < 0 Then 
                grdJyu.Item(1, cNO).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            Else
                grdJyu.Item(1, cNO).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            End If
            grdJyu.Item(1, cNO).Value = Str(p)


            ' Called while cNO still equals this row, which prnClsJYUGYO depends on.
            Call prnClsJYUGYO(cNO)

        Next

        If i >= grdJyu.RowCount Or j >= grdJyu.ColumnCount Then
            i = 0 : j = 1
        End If

        isRunning = False

        Me.ResumeLayout(True)


    End Sub

    ''' <summary>
    ''' The grid follows the form at a fixed margin. With GSngSysFntHRatio = 1 and an 800 by 360
    ''' form, the grid becomes 780 wide and 290 high.
    ''' </summary>
    Private Sub frmClassJSA_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If Not sFin Then Exit Sub
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            If 15 * Me.Width > 500 Then
                grdJyu.Width = (15 * Me.Width - (300 / GSngSysFntHRatio)) * (1 / 15)
            End If
            If 15 * Me.Height > (1300 / GSngSysFntHRatio) Then
                grdJyu.Height = (15 * Me.Height - (1050 / GSngSysFntHRatio)) * (1 / 15)
            End If
        End If
    End Sub

    Private Sub frmClassJSA_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Processes pending window messages before the form closes.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Colin is not used; the row is taken as the class number. Row 0 is the header and row -1 a
    ''' column header click, and both are ignored.
    ''' </summary>
    Private Sub grdJyu_DblClick(ByVal Colin As Integer, ByVal Rowin As Integer)
        Dim dispForm_Renamed As Object
        Dim dispForm_Aftr As frmClassJS

        If Rowin <= 0 Then Exit Sub
        gintCNO = Rowin
        Me.WindowState = FormWindowState.Normal
        ' Late-bound through Object, so any child named frmClassJS must expose lblClass. An
        ' existing window for the same class is reused instead of opening a second one.
        For Each dispForm_Renamed In mdi2019.MdiChildren
            If dispForm_Renamed.Name = "frmClassJS" Then If Val(dispForm_Renamed.lblClass.Text) = gintCNO Then dispForm_Renamed.Show() : dispForm_Renamed.WindowState = FormWindowState.Normal : dispForm_Renamed.BringToFront() : Exit Sub
        Next
        ' gintCNO is already set to the class before the new detail form is created.
        dispForm_Aftr = New frmClassJS
        dispForm_Aftr.Show()

        dispForm_Aftr.BringToFront()
        Application.DoEvents()
    End Sub

    Private Sub grdJyu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter (13) and Space (32) act like a double-click on the first selected cell.
    ''' </summary>
    Private Sub grdJyu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyUp
        '選択セルを取得
        Dim rowIndex As Integer
        Dim columnIndex As Integer

        If Me.grdJyu.SelectedCells.Count > 0 Then

            columnIndex = Me.grdJyu.SelectedCells(0).ColumnIndex
            rowIndex = Me.grdJyu.SelectedCells(0).RowIndex


            '選択されたセルに応じて処理
            Select Case e.KeyValue
                Case 13
                    Call grdJyu_DblClick(columnIndex, rowIndex)
                Case 32
                    Call grdJyu_DblClick(columnIndex, rowIndex)
            End Select
        End If
    End Sub

    Private Sub grdJyu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdJyu.KeyDown
        ' Enter keeps the current row selected so that KeyUp acts on it.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    Private Sub grdJyu_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseUp
        Dim pyy As Single
        Dim i As Integer

        '＊上のセルに達しないためダメ
        pyy = e.Y
        pyy = pyy - (grdJyu.Rows(0).Height)
        If pyy <= 0 Or grdJyu.RowCount <= 1 Then Exit Sub
        i = grdJyu.FirstDisplayedScrollingRowIndex
        rNO = i
        Do While pyy > 0 And i < grdJyu.RowCount
            pyy = pyy - grdJyu.Rows(e.RowIndex).Height
            i = i + 1
            If i < grdJyu.RowCount Then
            End If
        Loop
        i = i - 1

        If i > gintJyugyo + 1 Then Exit Sub


    End Sub

    ''' <summary>
    ''' Mouse double-clicks use the same path as the keyboard, including the header-row guard.
    ''' </summary>
    Private Sub grdJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdJyu.CellMouseDoubleClick
        Call grdJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub
End Class
