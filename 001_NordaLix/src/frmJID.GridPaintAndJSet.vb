' Maintains before/after replacement pairs and uses them and other on-form settings to rewrite the
' three name fields of the JUGYO entries. subgrdAtoB_Paint shows the pairs held in gstrAtoB, and
' sJIDCHG applies the same pairs to a string. sJIDJset first bumps the step counters and sets
' gintUpdateFlg, then picks one action from the Option1 buttons: clear every entry, clear the
' selected entry, build names from checked parts, or rewrite names with the pairs. gstrAtoB and
' gintAtoBMAX are shared by the grid and the rewrite, so the grid shows exactly the pairs sJIDCHG
' will use.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmJID
	Inherits System.Windows.Forms.Form

#Region "フォームデザイナで生成されたコード "

#End Region

    Private Sub subgrdAtoB_Paint()
        Dim i As Integer

        grdAtoB.RowCount = 2
        grdAtoB.ColumnCount = 4

        ' Row 0 holds the headers, so pair i from gstrAtoB lands in grid row i, and one extra row
        ' is needed.
        grdAtoB.RowCount = gintAtoBMAX + 1
        grdAtoB.Columns(0).Width = 7
        grdAtoB(0, 0).Value = " "
        grdAtoB.Columns(1).Width = 120
        grdAtoB(1, 0).Value = " 変更前"
        grdAtoB.Columns(2).Width = 120
        grdAtoB(2, 0).Value = " 変更後"
        ' This overrides the width of 7 set above, shrinking the first column to its minimum
        ' width, but to no less than 1.
        grdAtoB.Columns(0).Width = Math.Max(grdAtoB.Columns(0).MinimumWidth, 1)  '2003.06.06

        grdAtoB.Columns(3).Visible = False

        For i = 1 To gintAtoBMAX
            grdAtoB(1, i).Value = gstrAtoB(i, 1)
            grdAtoB(2, i).Value = gstrAtoB(i, 2)
        Next i

        FandS.DGVHead(grdAtoB)
        ' Base height 16 is divided by the font ratio. For example, a ratio of 0.8 gives CInt(20)
        ' = 20 pixels.
        FandS.DGVRowH(grdAtoB, CInt(16 / GSngSysFntHRatio))
        FandS.DGVWrap(grdAtoB)

        ' Lets pending window messages run so the refilled grid is drawn before the caller
        ' continues.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Pairs are applied in order 1 to gintAtoBMAX, each pass working on the previous result. So
    ''' pairs A→B then B→C turn "A" into "C". Split by the trimmed "before" text and Join with the
    ''' trimmed "after" text replaces every occurrence. An empty "before" text gives a
    ''' single-element split, leaving the string unchanged.
    ''' </summary>
    Private Sub sJIDCHG(ByRef instrA As String, ByRef OutstrB As String)
        Dim i As Integer
        Dim strT As String
        Dim strT2 As Object

        OutstrB = instrA
        strT = instrA
        For i = 1 To gintAtoBMAX
            strT2 = Split(strT, Trim(gstrAtoB(i, 1)))
            strT = Trim(Join(strT2, Trim(gstrAtoB(i, 2))))
        Next i
        OutstrB = strT
    End Sub

    Private Sub sJIDJset()
        Dim i, j As Integer
        Dim strPASS As String
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim intMax As Integer

        ' The counters and the update flag change once per call, however many entries are
        ' rewritten below.
        TesuCNT = TesuCNT + 1   '手数カウント
        ItteCount = ItteCount + 1 '一手順カウント
        gintUpdateFlg = 1
        sItteJ(0) '一手順カウント

        ' Clears all three name fields of every entry from 1 to gintJyugyo.
        If Option1(9).Checked = True Then '全削除 '2003.2.8
            For i = 1 To gintJyugyo

                JUGYO(i).strName = ""
                JUGYO(i).strName1 = ""
                JUGYO(i).strName2 = ""
            Next i
            '2003.2.8
        ElseIf Option1(8).Checked AndAlso giJIDJJ > 0 Then
            ' Only runs when an entry is selected (giJIDJJ > 0). With Option1(8) checked and
            ' nothing selected, control falls to the Else branch instead.
            JUGYO(giJIDJJ).strName = ""
            JUGYO(giJIDJJ).strName1 = ""
            JUGYO(giJIDJJ).strName2 = ""
            '終2003.2.8
        Else

            '項目数

            intMax = 0
            ' Counts the checked chkJ boxes; position j then runs from 1 to count+1.
            For i = 0 To 4
                If chkJ(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    intMax = intMax + 1
                End If
            Next i

            For i = 1 To gintJyugyo

                ' Or and And here do not short-circuit, so every test is evaluated for each entry.
                If _
                                    Option1(0).Checked _
                                Or (Option1(1).Checked And Trim(JUGYO(i).strName) = "") _
                                Or (Option1(2).Checked And i = giJIDJJ) _
                                Or (Option1(3).Checked And JUGYO(i).CRLT.intL = comboL.SelectedIndex) _
                                Or (Option1(4).Checked And Trim(JUGYO(i).strName) = Trim(TextT.Text)) _
                                Then
                    strPASS = ""

                    intC = JUGYO(i).CRLT.intC
                    intR = JUGYO(i).CRLT.intR
                    intL = JUGYO(i).CRLT.intL
                    intT = JUGYO(i).CRLT.intT

                    '文字作成

                    For j = 1 To intMax + 1

                        ' Prefixing "0" makes an empty box read as 0, which never equals j, so
                        ' that part is left out. The text "2" reads as "02", which is 2. Each part
                        ' is appended at the position it names. Parts sharing a number are
                        ' appended in order: class, room, lesson, teacher, free text.
                        If j = CShort("0" + Trim(txtJ(0).Text)) Then
                            If _Optjc_0.Checked Then
                                strPASS = strPASS & Trim(Class_Renamed(intC).strName)
                            ElseIf _Optjc_1.Checked Then
                                strPASS = strPASS & Trim(Class_Renamed(intC).strName1)
                            ElseIf _Optjc_2.Checked Then
                                strPASS = strPASS & Trim(Class_Renamed(intC).strName2)
                            ElseIf Optjc(3).Checked Then
                                ' Padding before Right keeps short names working. For example, "A"
                                ' becomes " A", which trims to "A".
                                strPASS = strPASS & Trim(VB.Right("  " & Trim(Class_Renamed(intC).strName), 2))
                            ElseIf Optjc(4).Checked Then
                                strPASS = strPASS & Trim(VB.Right(" " & Trim(Class_Renamed(intC).strName), 1))
                            End If
                        End If

                        If j = CShort("0" + Trim(txtJ(1).Text)) Then
                            If Optjr(0).Checked Then
                                strPASS = strPASS & Trim(Room(intR).strName)
                            ElseIf Optjr(1).Checked Then
                                strPASS = strPASS & Trim(Room(intR).strName1)
                            ElseIf Optjr(2).Checked Then
                                strPASS = strPASS & Trim(Room(intR).strName2)
                            ElseIf Optjr(3).Checked Then
                                strPASS = strPASS & Trim(VB.Right("  " & Trim(Room(intR).strName), 2))
                            ElseIf Optjr(6).Checked Then
                                strPASS = strPASS & fstrMoji(Room(intR).strName, 2, 1)
                            End If
                        End If

                        If j = CShort("0" + Trim(txtJ(2).Text)) Then
                            If Optjl(0).Checked Then
                                strPASS = strPASS & Trim(Lesson(intL).strName)
                            ElseIf Optjl(1).Checked Then
                                strPASS = strPASS & Trim(Lesson(intL).strName1)
                            ElseIf Optjl(2).Checked Then
                                strPASS = strPASS & Trim(Lesson(intL).strName2)
                            ElseIf Optjl(6).Checked Then
                                strPASS = strPASS & fstrMoji(Lesson(intL).strName, 2, 1)
                            ElseIf Optjl(7).Checked Then
                                ' The added space keeps Left valid for an empty name, which then
                                ' gives "" after Trim.
                                strPASS = strPASS & Trim(VB.Left(Trim(Lesson(intL).strName) & " ", 1))
                            End If
                        End If

                        If j = CShort("0" + Trim(txtJ(3).Text)) Then
                            If Optjt(0).Checked Then
                                strPASS = strPASS & Trim(Teach(intT).strName)
                            ElseIf Optjt(1).Checked Then
                                strPASS = strPASS & Trim(Teach(intT).strName1)
                            ElseIf Optjt(2).Checked Then
                                strPASS = strPASS & Trim(Teach(intT).strName2)
                            ElseIf Optjt(6).Checked Then
                                strPASS = strPASS & fstrMoji(Teach(intT).strName, 2, 1)
                            ElseIf Optjt(7).Checked Then
                                strPASS = strPASS & Trim(VB.Left(Trim(Teach(intT).strName) & " ", 1))
                            End If
                        End If

                        If j = CShort("0" + Trim(txtJ(4).Text)) Then
                            ' The free text is appended as typed, without trimming.
                            strPASS = strPASS & TextJ.Text
                        End If
                    Next j

                    ' The same built string goes into all three name fields.
                    JUGYO(i).strName = fstrCRcut(strPASS, 0)
                    JUGYO(i).strName1 = fstrCRcut(strPASS, 0)
                    JUGYO(i).strName2 = fstrCRcut(strPASS, 0)
                ElseIf Option1(5).Checked Then
                    sJIDCHG(JUGYO(i).strName, strPASS)
                    JUGYO(i).strName = fstrCRcut(strPASS, 0)
                    JUGYO(i).strName1 = fstrCRcut(strPASS, 0)
                    JUGYO(i).strName2 = fstrCRcut(strPASS, 0)

                End If

            Next i

        End If

    End Sub
End Class
