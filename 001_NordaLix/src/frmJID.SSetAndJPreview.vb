' Turns the class, room, lesson and teacher references held in Sentaku and JUGYO records into
' short label strings. sJIDSset first counts the checked chkS boxes, which sets how many position
' slots exist. For every Sentaku entry it then optionally builds combined strings from all the
' entry's CRLT rows, and assembles one label per CRLT row by placing each component at the slot
' number typed into its txtS box. Option1 decides which rows receive the label, or has the labels
' cleared instead. sJIDJpreV repeats the same slot assembly with the chkJ, txtJ and Optj* controls
' for JUGYO entries, and shows the first non-empty result in lblJIGPrV without writing anything
' back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmJID
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rewrites the JName, JName1 and JName2 labels of Sentaku entries from the form's settings,
    ''' and all three arrays always receive the same value. The counters, gintUpdateFlg and
    ''' sItteS(0) run before any branch, so a pass that only clears labels is counted as a change
    ''' too.
    ''' </summary>
    Private Sub sJIDSset()
        Dim Ki As Integer
        Dim Cnt2 As Integer
        Dim strRC3 As Integer
        Dim strRC4 As Integer
        Dim S As String
        Dim strCL As String
        Dim strCL1 As String
        Dim strCL2 As String
        Dim strCL3 As String
        Dim intCCL As Integer
        Dim Kj3 As Integer
        Dim Cnt3 As Integer
        Dim strCTC As String
        Dim strCTY As String
        Dim strCTX As String
        Dim intCT As Integer
        Dim intCL As Integer
        Dim vSplit As Object
        Dim strRName As String
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1 : gintUpdateFlg = 1
        sItteS(0)
        ' Option1(9) and Option1(8) only clear labels, with no label built: slots 0 to 40 of every
        ' entry, or of the entry at giJIDSS alone.
        If Option1(9).Checked = True Then
            For Ki = 1 To gintSJyugyo
                For Cnt2 = 0 To 40
                    Sentaku(Ki).JName(Cnt2) = ""
                    Sentaku(Ki).JName1(Cnt2) = ""
                    Sentaku(Ki).JName2(Cnt2) = ""
                Next Cnt2
            Next Ki
        ElseIf Option1(8).Checked = True Then
            For Cnt2 = 0 To 40
                Sentaku(giJIDSS).JName(Cnt2) = ""
                Sentaku(giJIDSS).JName1(Cnt2) = ""
                Sentaku(giJIDSS).JName2(Cnt2) = ""
            Next Cnt2
        Else

            ' intCCL counts the checked chkS boxes. The assembly loop below visits slots 1 to
            ' intCCL+1, so a component whose slot number is larger than that is left out.
            intCCL = 0
            For Ki = 0 To 5
                If chkS(Ki).CheckState = CheckState.Checked Then
                    intCCL = intCCL + 1
                End If
            Next Ki
            ' Every entry from 1 to gintSJyugyo is processed here, and the Option1 test at the end
            ' decides row by row which labels are actually written.
            For Ki = 1 To gintSJyugyo
                ' The combined strings are reset for each entry, so one entry's class, room,
                ' lesson or teacher list never carries into the next.
                S = ""
                strCTC = ""
                strCTY = ""
                strCL1 = ""
                strCTX = ""
                ' CShort of "0" plus the trimmed text turns a blank box into 0, which switches the
                ' component off because slots start at 1. Text that is not a number makes CShort
                ' throw.
                If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(11).Checked = True Then
                    strCL = "" : strCL2 = "" : strCL3 = ""
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        ' A row only counts when its trimmed class name differs from the previous
                        ' row's, so consecutive rows of the same class add nothing.
                        If strCL2 <> Trim(Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName) Then
                            ' strCL is set once, from fstrSepa of the first two differing
                            ' consecutive names, and is then passed to fstrHead for every later
                            ' class.
                            If strCL = "" And strCL2 <> "" Then strCL = fstrSepa(strCL2, Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName)
                            ' The first contributing class goes in with its full trimmed name, and
                            ' later ones go through fstrHead.
                            If strCTC = "" Then
                                strCL3 = Trim(Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName)
                            Else
                                strCL3 = fstrHead(Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName, strCL)
                                ' A class index already seen in an earlier row contributes an
                                ' empty string. Example: rows with classes A, A, B, A give A in
                                ' full, skip the second A as unchanged, add B through fstrHead,
                                ' and add nothing for the last A because its index matches row 1.
                                For Kj3 = 1 To Cnt2 - 1
                                    If Sentaku(Ki).CRLT(Cnt2).intC = Sentaku(Ki).CRLT(Kj3).intC Then strCL3 = "" : Exit For
                                Next Kj3
                            End If
                            strCL2 = Trim(Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName)
                            strCTC = strCTC & Trim(strCL3)
                        End If
                    Next Cnt2
                End If
                ' Joins the strName2 of each class index the first time that index appears.
                ' Example: indexes 3, 5, 3 give strName2 of 3, then of 5.
                If CShort("0" & Trim(txtS(0).Text)) > 0 And Optsc(13).Checked = True Then
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = Trim(Class_Renamed(Sentaku(Ki).CRLT(Cnt2).intC).strName2)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intC = Sentaku(Ki).CRLT(Kj3).intC Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCTC = strCTC & Trim(strCL3)
                    Next Cnt2
                End If
                If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(12).Checked = True Then
                    strCL = "" : strCL2 = "" : strCL3 = ""
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        ' The ASCII hyphen, the full-width hyphen and the long-vowel mark are
                        ' removed from the room name, so fstrMoji receives the name without them,
                        ' padded with two spaces.
                        vSplit = Split(Room(Sentaku(Ki).CRLT(Cnt2).intR).strName, "-")
                        strRName = Trim(Join(vSplit, ""))
                        vSplit = Split(strRName, "－")
                        strRName = Trim(Join(vSplit, ""))
                        vSplit = Split(strRName, "ー")
                        strRName = Trim(Join(vSplit, ""))
                        strCL3 = fstrMoji(strRName & "  ", 2, 1)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                ' Repeats are detected by room index, not by name, so two
                                ' different rooms that share a name both contribute.
                                If Sentaku(Ki).CRLT(Cnt2).intR = Sentaku(Ki).CRLT(Kj3).intR Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCTY = strCTY & Trim(strCL3)
                    Next Cnt2
                End If
                If CShort("0" & Trim(txtS(1).Text)) > 0 And Optsr(13).Checked = True Then
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = Trim(Room(Sentaku(Ki).CRLT(Cnt2).intR).strName2)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intR = Sentaku(Ki).CRLT(Kj3).intR Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCTY = strCTY & Trim(strCL3)
                    Next Cnt2
                End If
                ' Lesson and teacher combined strings follow the same pattern as rooms, keyed on
                ' intL and intT, but without removing dashes.
                If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(12).Checked = True Then
                    strCL = "" : strCL2 = "" : strCL3 = ""
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = fstrMoji(Lesson(Sentaku(Ki).CRLT(Cnt2).intL).strName & "  ", 2, 1)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intL = Sentaku(Ki).CRLT(Kj3).intL Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCL1 = strCL1 & Trim(strCL3)
                    Next Cnt2
                End If
                If CShort("0" & Trim(txtS(2).Text)) > 0 And Optsl(13).Checked = True Then
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = Trim(Lesson(Sentaku(Ki).CRLT(Cnt2).intL).strName2)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intL = Sentaku(Ki).CRLT(Kj3).intL Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCL1 = strCL1 & Trim(strCL3)
                    Next Cnt2
                End If
                If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(12).Checked = True Then
                    strCL = "" : strCL2 = "" : strCL3 = ""
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = fstrMoji(Teach(Sentaku(Ki).CRLT(Cnt2).intT).strName & "  ", 2, 1)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intT = Sentaku(Ki).CRLT(Kj3).intT Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCTX = strCTX & Trim(strCL3)
                    Next Cnt2
                End If
                If CShort("0" & Trim(txtS(3).Text)) > 0 And Optst(13).Checked = True Then
                    For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                        strCL3 = Trim(Teach(Sentaku(Ki).CRLT(Cnt2).intT).strName2)
                        If Cnt2 > 1 Then
                            For Kj3 = 1 To Cnt2 - 1
                                If Sentaku(Ki).CRLT(Cnt2).intT = Sentaku(Ki).CRLT(Kj3).intT Then strCL3 = "" : Exit For
                            Next Kj3
                        End If
                        strCTX = strCTX & Trim(strCL3)
                    Next Cnt2
                End If

                ' Builds one label per CRLT row. The row's own indexes feed the single-name
                ' options, while the combined options reuse the same per-entry string for every
                ' row.
                For Cnt2 = 1 To Sentaku(Ki).intCRLTMAX
                    S = ""
                    strRC3 = Sentaku(Ki).CRLT(Cnt2).intC
                    strRC4 = Sentaku(Ki).CRLT(Cnt2).intR
                    intCL = Sentaku(Ki).CRLT(Cnt2).intL
                    intCT = Sentaku(Ki).CRLT(Cnt2).intT
                    ' At each slot, every component whose box holds that number is appended, in
                    ' the fixed order class, room, lesson, teacher, entry name, free text.
                    ' Example: two checked boxes give slots 1 to 3, and with lesson set to 1 and
                    ' class to 2, S is the lesson followed by the class. Two components given the
                    ' same number both land in that slot.
                    For Cnt3 = 1 To intCCL + 1
                        If Cnt3 = CShort("0" & Trim(txtS(0).Text)) Then
                            If Optsc(0).Checked = True Then
                                S = S & Trim(Class_Renamed(strRC3).strName)
                            ElseIf Optsc(1).Checked = True Then
                                S = S & Trim(Class_Renamed(strRC3).strName1)
                            ElseIf Optsc(2).Checked = True Then
                                S = S & Trim(Class_Renamed(strRC3).strName2)
                            ElseIf Optsc(3).Checked = True Then
                                ' Last two characters of the trimmed name. Because of the padding
                                ' and the outer Trim, a one-character name comes through as
                                ' itself.
                                S = S & Trim(VB.Right("  " & Trim(Class_Renamed(strRC3).strName), 2))
                            ElseIf Optsc(4).Checked = True Then
                                S = S & Trim(VB.Right(" " & Trim(Class_Renamed(strRC3).strName), 1))
                            ElseIf Optsc(11).Checked = True Or Optsc(13).Checked = True Then
                                S = S & Trim(strCTC)
                            End If
                        End If
                        If Cnt3 = CShort("0" & Trim(txtS(1).Text)) Then
                            If Optsr(0).Checked = True Then
                                S = S & Trim(Room(strRC4).strName)
                            ElseIf Optsr(1).Checked = True Then
                                S = S & Trim(Room(strRC4).strName1)
                            ElseIf Optsr(2).Checked = True Then
                                S = S & Trim(Room(strRC4).strName2)
                            ElseIf Optsr(3).Checked = True Then
                                S = S & Trim(VB.Right("  " & Trim(Room(strRC4).strName), 2))
                            ElseIf Optsr(6).Checked = True Then
                                S = S & fstrMoji(Room(strRC4).strName, 2, 1)
                            ElseIf Optsr(12).Checked = True Or Optsr(13).Checked = True Then
                                S = S & Trim(strCTY)
                            End If
                        End If
                        If Cnt3 = CShort("0" & Trim(txtS(2).Text)) Then
                            If Optsl(0).Checked = True Then
                                S = S & Trim(Lesson(intCL).strName)
                            ElseIf Optsl(1).Checked = True Then
                                S = S & Trim(Lesson(intCL).strName1)
                            ElseIf Optsl(2).Checked = True Then
                                S = S & Trim(Lesson(intCL).strName2)
                            ElseIf Optsl(6).Checked = True Then
                                S = S & fstrMoji(Lesson(intCL).strName, 2, 1)
                            ElseIf Optsl(7).Checked = True Then
                                S = S & Trim(VB.Left(Trim(Lesson(intCL).strName) & " ", 1))
                            ElseIf Optsl(12).Checked = True Or Optsl(13).Checked = True Then
                                S = S & Trim(strCL1)
                            End If
                        End If
                        If Cnt3 = CShort("0" & Trim(txtS(3).Text)) Then
                            If Optst(0).Checked = True Then
                                S = S & Trim(Teach(intCT).strName)
                            ElseIf Optst(1).Checked = True Then
                                S = S & Trim(Teach(intCT).strName1)
                            ElseIf Optst(2).Checked = True Then
                                S = S & Trim(Teach(intCT).strName2)
                            ElseIf Optst(6).Checked = True Then
                                S = S & fstrMoji(Teach(intCT).strName, 2, 1)
                            ElseIf Optst(7).Checked = True Then
                                S = S & Trim(VB.Left(Trim(Teach(intCT).strName) & " ", 1))
                            ElseIf Optst(12).Checked = True Or Optst(13).Checked = True Then
                                S = S & Trim(strCTX)
                            End If
                        End If
                        ' Entry-name options 0 to 2 keep the first senLetters characters, while
                        ' options 3 to 5 drop the last senLetters characters instead.
                        If Cnt3 = CShort("0" & Trim(txtS(4).Text)) Then
                            If Optss(0).Checked = True Then
                                S = S & VB.Left(Sentaku(Ki).strName, senLetters)
                            ElseIf Optss(1).Checked = True Then
                                S = S & VB.Left(Sentaku(Ki).strName1, senLetters)
                            ElseIf Optss(2).Checked = True Then
                                S = S & VB.Left(Sentaku(Ki).strName2, senLetters)
                            ElseIf Optss(3).Checked = True Then
                                ' The length comes from the trimmed name. Example: a 5-character
                                ' name with senLetters 2 gives its first 3 characters. A name with
                                ' senLetters or fewer trimmed characters goes to fstrMoji instead.
                                If Len(Trim(Sentaku(Ki).strName)) <= senLetters Then
                                    S = S & fstrMoji(Sentaku(Ki).strName, 1, 1)
                                Else
                                    S = S & VB.Left(Sentaku(Ki).strName, Len(Trim(Sentaku(Ki).strName)) - senLetters)
                                End If
                            ElseIf Optss(4).Checked = True Then
                                If Len(Trim(Sentaku(Ki).strName1)) <= senLetters Then
                                    S = S & fstrMoji(Sentaku(Ki).strName1, 1, 1)
                                Else
                                    S = S & VB.Left(Sentaku(Ki).strName1, Len(Trim(Sentaku(Ki).strName1)) - senLetters)
                                End If
                            ElseIf Optss(5).Checked = True Then
                                If Len(Trim(Sentaku(Ki).strName2)) <= senLetters Then
                                    S = S & fstrMoji(Sentaku(Ki).strName2, 1, 1)
                                Else
                                    S = S & VB.Left(Sentaku(Ki).strName2, Len(Trim(Sentaku(Ki).strName2)) - senLetters)
                                End If
                            End If
                        End If
                        ' The free text from TextS is appended as typed, without Trim.
                        If Cnt3 = CShort("0" & Trim(txtS(5).Text)) Then S = S & TextS.Text
                    Next Cnt3
                    ' And binds tighter than Or, so the conditions are: Option1(0) for every row;
                    ' Option1(1) only where the label is blank; Option1(2) only for entry giJIDSS;
                    ' Option1(3) only for rows whose lesson index equals comboL's selection;
                    ' Option1(4) only for rows whose current label equals TextT. And and Or do not
                    ' short-circuit, so every part, including the JName lookup, is evaluated.
                    If Option1(0).Checked = True Or Option1(1).Checked = True And Trim(Sentaku(Ki).JName(Cnt2)) = "" Or Option1(2).Checked = True And Ki = giJIDSS Or Option1(3).Checked = True And Sentaku(Ki).CRLT(Cnt2).intL = comboL.SelectedIndex Or Option1(4).Checked = True And Trim(Sentaku(Ki).JName(Cnt2)) = Trim(TextT.Text) Then
                        Sentaku(Ki).JName(Cnt2) = fstrCRcut(S, 0)
                        Sentaku(Ki).JName1(Cnt2) = fstrCRcut(S, 0)
                        Sentaku(Ki).JName2(Cnt2) = fstrCRcut(S, 0)
                    ElseIf Option1(5).Checked = True Then
                        ' sJIDCHG receives the existing label and the new text before S is stored
                        ' in all three arrays.
                        sJIDCHG(Sentaku(Ki).JName(Cnt2), S)
                        Sentaku(Ki).JName(Cnt2) = fstrCRcut(S, 0)
                        Sentaku(Ki).JName1(Cnt2) = fstrCRcut(S, 0)
                        Sentaku(Ki).JName2(Cnt2) = fstrCRcut(S, 0)
                    End If
                Next Cnt2
            Next Ki
        End If
    End Sub
    ''' <summary>
    ''' Shows in lblJIGPrV a sample label for the JUGYO entries and modifies no entry. Each JUGYO
    ''' entry holds a single CRLT record, so each entry yields at most one string, and there are no
    ''' combined class, room, lesson or teacher options.
    ''' </summary>
    Private Sub sJIDJpreV()
        Dim S As String
        Dim Cnt3 As Integer
        Dim Ki As Integer
        Dim strRC5 As Integer
        Dim strRC6 As Integer
        Dim strCL4 As Integer
        Dim strCT2 As Integer
        Dim strJIGPrV As String
        Dim intCCJ As Integer
        strJIGPrV = ""

        ' intCCJ counts the checked chkJ boxes and sets the slot range 1 to intCCJ+1, as in
        ' sJIDSset.
        intCCJ = 0
        For Ki = 0 To 4
            If chkJ(Ki).CheckState = CheckState.Checked Then
                intCCJ = intCCJ + 1
            End If
        Next Ki
        For Ki = 1 To gintJyugyo
            ' Unlike sJIDSset, Option1(1) and Option1(4) match every entry here without comparing
            ' any stored label. Because And binds tighter than Or, Option1(2) applies only to the
            ' entry at giJIDJJ.
            If _
                Option1(0).Checked = True Or Option1(1).Checked = True Or Option1(2).Checked = True And Ki = giJIDJJ Or _
                (Option1(3).Checked = True AndAlso JUGYO(Ki).CRLT.intL = comboL.SelectedIndex) Or _
                Option1(4).Checked = True Then
                S = "" : strRC5 = JUGYO(Ki).CRLT.intC : strRC6 = JUGYO(Ki).CRLT.intR : strCL4 = JUGYO(Ki).CRLT.intL : strCT2 = JUGYO(Ki).CRLT.intT
                ' The slots are filled the same way as in sJIDSset: each component whose txtJ box
                ' holds the current slot number is appended, and a blank box reads as 0 and never
                ' matches.
                For Cnt3 = 1 To intCCJ + 1
                    If Cnt3 = CShort("0" & Trim(txtJ(0).Text)) Then
                        ' The option numbers and formatting for class, room, lesson and teacher
                        ' follow the Opts* choices in sJIDSset: full names, the last two
                        ' characters, the last character, fstrMoji, or the first character.
                        If _Optjc_0.Checked = True Then
                            S = S & Trim(Class_Renamed(strRC5).strName)
                        ElseIf _Optjc_1.Checked = True Then
                            S = S & Trim(Class_Renamed(strRC5).strName1)
                        ElseIf _Optjc_2.Checked = True Then
                            S = S & Trim(Class_Renamed(strRC5).strName2)
                        ElseIf Optjc(3).Checked = True Then
                            S = S & Trim(VB.Right("  " + Trim(Class_Renamed(strRC5).strName), 2))
                        ElseIf Optjc(4).Checked = True Then
                            S = S & Trim(VB.Right(" " & Trim(Class_Renamed(strRC5).strName), 1))
                        End If
                    End If
                    If Cnt3 = CShort("0" & Trim(txtJ(1).Text)) Then
                        If Optjr(0).Checked = True Then
                            S = S & Trim(Room(strRC6).strName)
                        ElseIf Optjr(1).Checked = True Then
                            S = S & Trim(Room(strRC6).strName1)
                        ElseIf Optjr(2).Checked = True Then
                            S = S & Trim(Room(strRC6).strName2)
                        ElseIf Optjr(3).Checked = True Then
                            S = S & Trim(VB.Right("  " + Trim(Room(strRC6).strName), 2))
                        ElseIf Optjr(6).Checked = True Then
                            S = S & fstrMoji(Room(strRC6).strName, 2, 1)
                        End If
                    End If
                    If Cnt3 = CShort("0" & Trim(txtJ(2).Text)) Then
                        If Optjl(0).Checked = True Then
                            S = S & Trim(Lesson(strCL4).strName)
                        ElseIf Optjl(1).Checked = True Then
                            S = S & Trim(Lesson(strCL4).strName1)
                        ElseIf Optjl(2).Checked = True Then
                            S = S & Trim(Lesson(strCL4).strName2)
                        ElseIf Optjl(6).Checked = True Then
                            S = S & fstrMoji(Lesson(strCL4).strName, 2, 1)
                        ElseIf Optjl(7).Checked = True Then
                            S = S & Trim(VB.Left(Trim(Lesson(strCL4).strName) & " ", 1))
                        End If
                    End If
                    If Cnt3 = CShort("0" & Trim(txtJ(3).Text)) Then
                        If Optjt(0).Checked = True Then
                            S = S & Trim(Teach(strCT2).strName)
                        ElseIf Optjt(1).Checked = True Then
                            S = S & Trim(Teach(strCT2).strName1)
                        ElseIf Optjt(2).Checked = True Then
                            S = S & Trim(Teach(strCT2).strName2)
                        ElseIf Optjt(6).Checked = True Then
                            S = S & fstrMoji(Teach(strCT2).strName, 2, 1)
                        ElseIf Optjt(7).Checked = True Then
                            S = S & Trim(VB.Left(Trim(Teach(strCT2).strName) & " ", 1))
                        End If
                    End If
                    ' The free text from TextJ is appended untrimmed.
                    If Cnt3 = CShort("0" & Trim(txtJ(4).Text)) Then S = S & TextJ.Text
                Next Cnt3
                ' Each matching entry overwrites the preview, and Option1(5) sets it blank.
                strJIGPrV = S
            ElseIf Option1(5).Checked = True Then
                strJIGPrV = ""
            End If
            ' The loop stops at the first entry that yields a non-empty string, so the preview
            ' shows that entry's label. Entries that produce an empty string do not stop the
            ' search.
            If strJIGPrV <> "" Then Exit For
        Next Ki
        ' If no entry yields text, or gintJyugyo is below 1, the label ends up empty.
        lblJIGPrV.Text = strJIGPrV
    End Sub
End Class
