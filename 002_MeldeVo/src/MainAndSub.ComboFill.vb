' Builds the contents of two selection lists, one with fixed grade labels and one from distinct
' trimmed strZoku4 values in Teach, and pre-selects an entry in each. It also loads user details
' from an ini file into globals and collapses duplicate values in a small flag array. The list
' builders read the globals gconstRegName, gintTeach and Teach, so those must be set before they
' are called.
Option Strict Off
Option Explicit On

Partial Module MainAndSub

    Public Sub sComb2Set(ByRef comb2 As System.Windows.Forms.ComboBox, ByVal strA As String)
        Dim blFlg As Boolean
        Dim i As Short
        blFlg = comb2.Enabled
        ' Disabling during the rebuild and re-enabling only when it was enabled leaves the
        ' control's enabled state as it was.
        If blFlg Then comb2.Enabled = False
        comb2.Items.Clear()
        comb2.Items.Insert(0, "")
        i = 0
        comb2.Items.Insert(1, "１年")
        ' i stays 0, the blank entry, when strA matches no label; "４年" also selects blank when
        ' only three grades are added.
        If strA = "１年" Then i = 1
        comb2.Items.Insert(2, "２年")
        If strA = "２年" Then i = 2
        comb2.Items.Insert(3, "３年")
        If strA = "３年" Then i = 3
        If gconstRegName <> "norronix2010JH" Then
            comb2.Items.Insert(4, "４年")
            If strA = "４年" Then i = 4
            comb2.Items.Insert(5, "５年")
            If strA = "５年" Then i = 5
            comb2.Items.Insert(6, "６年")
            If strA = "６年" Then i = 6
            comb2.Items.Insert(7, "中１年")
            If strA = "中１年" Then i = 7
            comb2.Items.Insert(8, "中２年")
            If strA = "中２年" Then i = 8
            comb2.Items.Insert(9, "中３年")
            If strA = "中３年" Then i = 9
            comb2.Items.Insert(10, "高１年")
            If strA = "高１年" Then i = 10
            comb2.Items.Insert(11, "高２年")
            If strA = "高２年" Then i = 11
            comb2.Items.Insert(12, "高３年")
            If strA = "高３年" Then i = 12
            comb2.Items.Insert(13, "高４年")
            If strA = "高４年" Then i = 13
            comb2.Items.Insert(14, "短１年")
            If strA = "短１年" Then i = 14
            comb2.Items.Insert(15, "短２年")
            If strA = "短２年" Then i = 15
            comb2.Items.Insert(16, "ほか")
            If strA = "ほか" Then i = 16
        End If
        comb2.SelectedIndex = i
        If blFlg Then comb2.Enabled = blFlg
    End Sub

    ''' <summary>
    ''' comb3 is late-bound and needs Clear, AddItem, List, ListIndex and ToolTipText members; strA
    ''' is not used.
    ''' </summary>
    Public Sub sComb3Set(ByRef comb3 As Object, ByVal strA As String)
        Dim i, j, up As Short
        Dim blFlg As Boolean
        blFlg = comb3.Enabled
        If blFlg Then comb3.Enabled = False
        comb3.Clear()
        comb3.AddItem("", 0)
        j = 0 '登録値を格納した連番
        ' With no entries the list keeps only the blank item, and the tooltip and selection are
        ' left unchanged.
        If gintTeach <= 0 Then
            If blFlg Then comb3.Enabled = blFlg
            Exit Sub
        End If
        For i = 1 To gintTeach
            ' The first entry is added even if blank; later ones only if non-blank and not already
            ' in items 1 to j.
            If i = 1 Then
                comb3.AddItem(Trim(Teach(i).strZoku4), 1)
                j = 1
            Else
                If Trim(Teach(i).strZoku4) <> "" Then
                    For up = 1 To j
                        If Trim(Teach(i).strZoku4) = comb3.List(up) Then
                            Exit For
                        End If
                    Next
                    ' up passes j only when no match was found, so values A, B, A give items "",
                    ' A, B with j = 2.
                    If up > j Then
                        j = j + 1
                        comb3.AddItem(Trim(Teach(i).strZoku4), j)
                    End If
                End If
            End If
        Next i

        If j = 1 Then
            comb3.ToolTipText = "校務の登録がありませんでした"
        Else
            comb3.ToolTipText = "登録されている校務にチェックをつけます"
        End If
        ' Selects the last distinct value added.
        comb3.ListIndex = j
        If blFlg Then comb3.Enabled = blFlg
    End Sub

    Public Function sItteModosiTZN(ByVal SJKubun As Short, ByVal JJ As Short, ByVal Jnum As Short, ByVal DD As Short, ByVal hh As Short) As Short
        ' Always returns 0 and ignores its arguments.
        sItteModosiTZN = False
    End Function


    Private Sub getupDate()
        Dim maxDate, inputFileName As String
        Dim intfNum As Short

        ' Reads four fields in order; the fourth is read but discarded.
        inputFileName = gconstRegName & ".ini"
        On Error GoTo errget
        intfNum = FreeFile()
        FileOpen(intfNum, inputFileName, OpenMode.Input)
        On Error GoTo errRead
        Input(intfNum, gstrUserCName)
        Input(intfNum, gstrUserName)
        Input(intfNum, gstrUserID)
        Input(intfNum, maxDate)
        FileClose(intfNum)
        Exit Sub

' A failed open or read raises nothing and can leave the user globals partly filled.
errRead:
        FileClose(intfNum)
        Resume errget
errget:
        Err.Clear()
        Exit Sub
    End Sub


    Public Sub sDBLCheck(ByRef intFlg As Object)
        Dim i, j, intC As Short
        On Error Resume Next
        intC = 0
        For j = 1 To 4
            ' Each positive value zeroes the other slots holding it: (_,3,3,5,0) becomes
            ' (2,3,0,5,0), with slot 0 set to the count.
            If intFlg(j) > 0 Then
                intC = intC + 1
                For i = 1 To 4
                    If Not i = j Then
                        If intFlg(j) = intFlg(i) Then
                            intFlg(i) = 0
                        End If
                    End If
                Next
            End If
        Next
        If intFlg(0) <> intC Then intFlg(0) = intC
        Err.Clear()
    End Sub
End Module
