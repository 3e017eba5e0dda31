' Writes a comma-delimited text file with one block of rows per subject, laying out that subject's
' timetable across every day and period. A path is asked for first, and an empty answer ends the
' routine without writing. Two header records come next: day labels, then period labels or obi
' numbers. Each subject entry in WKPrnTable then gets up to four rows: teacher, class, room and
' sName. Their order comes from gintLCflg, and each cell comes from sPLSNJCRLT. Any file error
' goes to a handler that shows a message, lets the user retry some disk errors, and closes the
' file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module prin2
    ''' <summary>
    ''' One cell's result from sPLSNJCRLT; intT, intC and intR are used below as indexes into Teach,
    ''' Class_Renamed and Room.
    ''' </summary>
    Structure tblCRLTStar
        Dim intC As Integer '印字順＝クラス
        Dim intR As Integer '印字順＝部屋
        Dim intL As Integer '印字順＝科目
        Dim intT As Integer '印字順＝先生
        Dim KakuFLG As String
        Dim sName As String
    End Structure

    Public Sub prnLsnKekaRanFA()
        ' 科目別印刷に共通
        Dim intF As Integer
        Dim intBh As Integer

        ' 印刷スタイル
        Dim strPrnStyle As String

        Dim strPrnSysStyle As String
        Dim tblCRLT As tblCRLTStar

        Dim strPrnFileName As String
        Dim strPrnFileNameEx As String

        Dim strPrnDESC() As String

        Dim strKekaOut As String = Nothing
        Dim strSName As String

        Dim ir As Integer
        Dim sstr As String = Nothing
        Dim i_p As Integer
        Dim ia As Integer
        Dim ib As Integer
        Dim iw As Integer

        strPrnStyle = "科目一覧.txt"
        strPrnFileName = fstrGetPathName(-8, strPrnStyle)

        If strPrnFileName = "" Then Exit Sub

        ' Runs before the output file is opened and before WKPrnTable is read below.
        sPLSNJCount(WKintPrnOptLesson)

        intLetters = gintLetters

        If gintLetters = 6 Then intLetters = 99

        strPrnFileNameEx = strPrnFileName

        intF = FreeFile()
        ' The handler is armed after FreeFile, so a failure in FileOpen or any later write is
        ' caught.
        On Error GoTo ErrFileCsvStep
        FileOpen(intF, strPrnFileNameEx, OpenMode.Output)

        WriteLine(intF, "＜科目の授業時間割一覧＞")

        ' Fixed to 256 slots, so gintDay*gintHour above 255 raises an index error that reaches the
        ' Case Else message.
        ReDim strPrnDESC(255)
        For ia = 0 To 255
            strPrnDESC(ia) = ""

        Next

        For ia = 1 To gintDay

            If gintCSVDATE = 1 Then
                ' Only the first period of each day gets a label. With gintHour=6, day 2 lands in
                ' slot 7, and slots 8–12 stay blank.
                strPrnDESC(1 + (ia - 1) * gintHour) = gstrCSVDATE(ia)


            Else
                strPrnDESC(1 + (ia - 1) * gintHour) = gstrDay(ia)
            End If

        Next

        ' With obi numbering on, the day-label record is not written at all.
        If gintOBIFLG <= 0 Then
            Write(intF, " ")

            For intBh = 1 To gintDay * gintHour
                Write(intF, strPrnDESC(intBh))
            Next intBh
            WriteLine(intF, "")
        End If

        ReDim strPrnDESC(255)
        For ia = 0 To 255
            strPrnDESC(ia) = ""

        Next

        ' The leading blank cell lines up with the subject-name column of the rows below.
        Write(intF, " ")

        For ia = 1 To gintDay

            For ib = 1 To gintHour


                ' A period whose obi number is zero or less is written as a blank cell.
                If gintOBIFLG > 0 Then
                    iw = gintobiNum(ia, ib)
                    If iw > 0 Then

                        Write(intF, VB.Trim(Str(iw)))

                    Else
                        Write(intF, " ")
                    End If

                Else
                    Write(intF, gstrHour(ib))
                End If
            Next ib
        Next ia
        WriteLine(intF, "")

        strKekaOut = ""

        ' Entry 0 holds the count; entries 1..count each hold a Lesson index in iNum.
        If WKPrnTable(0).iNum > 0 Then
            For ik = 1 To WKPrnTable(0).iNum
                ir = WKPrnTable(ik).iNum
                i_p = 1
                ' Passes 1 to 4 emit a row when a gintLCflg slot equals the pass number. Slot 1 is
                ' teacher, 2 is class, 4 is room and 3 is sName. A slot outside 1–4 never prints,
                ' and equal slots print in that fixed order.
                Do
                    If gintLCflg(1) = i_p Then
                        ' The subject name goes only in the first cell of a pass-1 row, and only
                        ' when iCNT is 1. If no flag equals 1, the name never appears.
                        If i_p = 1 And WKPrnTable(ik).iCNT = 1 Then
                            Write(intF, sPH & Trim(Lesson(ir).strName))
                        Else
                            Write(intF, sPH)
                        End If

                        For ia = 1 To gintDay
                            For ib = 1 To gintHour
                                sPLSNJCRLT(ia, ib, WKPrnTable(ik), tblCRLT)

                                ' Chooses which of the three name fields to print, then trims it
                                ' with fstrMoji to gintLetters.
                                Select Case gintCSVRYAKU
                                    Case 0
                                        strKekaOut = fstrMoji(Teach(tblCRLT.intT).strName, gintLetters, 1)

                                    Case 1
                                        strKekaOut = fstrMoji(Teach(tblCRLT.intT).strName1, gintLetters, 1)
                                    Case 2
                                        strKekaOut = fstrMoji(Teach(tblCRLT.intT).strName2, gintLetters, 1)
                                End Select
                                ' The sPH prefix is added only to non-empty text, so unused
                                ' periods stay as empty cells.
                                If strKekaOut <> "" Then
                                    strKekaOut = sPH & strKekaOut
                                End If
                                Write(intF, strKekaOut)
                            Next ib

                        Next ia


                        WriteLine(intF, "")

                    End If
                    If gintLCflg(2) = i_p Then

                        If i_p = 1 And WKPrnTable(ik).iCNT = 1 Then
                            Write(intF, sPH & Trim(Lesson(ir).strName))
                        Else
                            Write(intF, sPH)
                        End If

                        For ia = 1 To gintDay
                            For ib = 1 To gintHour
                                sPLSNJCRLT(ia, ib, WKPrnTable(ik), tblCRLT)

                                Select Case gintCSVRYAKU
                                    Case 0
                                        sstr = fstrMoji(Class_Renamed(tblCRLT.intC).strName, gintLetters, 1)
                                    Case 1
                                        sstr = fstrMoji(Class_Renamed(tblCRLT.intC).strName1, gintLetters, 1)
                                    Case 2
                                        sstr = fstrMoji(Class_Renamed(tblCRLT.intC).strName2, gintLetters, 1)
                                End Select
                                If sstr <> "" Then
                                    sstr = sPH & sstr
                                End If
                                Write(intF, sstr)
                            Next ib
                        Next ia

                        WriteLine(intF, "")

                    End If
                    ' The room row is checked before the sName row, so if both flags are equal,
                    ' room prints first.
                    If gintLCflg(4) = i_p Then

                        If i_p = 1 And WKPrnTable(ik).iCNT = 1 Then
                            Write(intF, sPH & Trim(Lesson(ir).strName))
                        Else
                            Write(intF, sPH)
                        End If

                        For ia = 1 To gintDay
                            For ib = 1 To gintHour
                                sPLSNJCRLT(ia, ib, WKPrnTable(ik), tblCRLT)

                                Select Case gintCSVRYAKU
                                    Case 0
                                        strPrnSysStyle = fstrMoji(Room(tblCRLT.intR).strName, gintLetters, 1)
                                    Case 1
                                        strPrnSysStyle = fstrMoji(Room(tblCRLT.intR).strName1, gintLetters, 1)
                                    Case 2
                                        strPrnSysStyle = fstrMoji(Room(tblCRLT.intR).strName2, gintLetters, 1)
                                End Select
                                If strPrnSysStyle <> "" Then
                                    strPrnSysStyle = sPH & strPrnSysStyle
                                End If
                                Write(intF, strPrnSysStyle)


                            Next ib

                        Next ia


                        WriteLine(intF, "")

                    End If
                    If gintLCflg(3) = i_p Then
                        If i_p = 1 And WKPrnTable(ik).iCNT = 1 Then
                            Write(intF, sPH & Trim(Lesson(ir).strName))
                        Else
                            Write(intF, sPH)
                        End If

                        For ia = 1 To gintDay
                            For ib = 1 To gintHour
                                sPLSNJCRLT(ia, ib, WKPrnTable(ik), tblCRLT)
                                ' sName is printed as returned, with no choice between name
                                ' fields.
                                strSName = fstrMoji(tblCRLT.sName, gintLetters, 1)

                                If strSName <> "" Then strSName = sPH & strSName
                                Write(intF, strSName)
                            Next ib

                        Next ia


                        WriteLine(intF, "")

                    End If

                    i_p = i_p + 1
                Loop While i_p <= 4

            Next ik
        End If

        FileClose(intF)

        ' The completion message is shown only when GBolTextFile is True.
        If GBolTextFile = True Then MsgBox((printEnd), , "終了")
        Exit Sub

' Errors 53–76 each get their own message. Only 68, 70 and 71 offer Retry, which resumes at the
' failing statement. Cancel, or any other code, falls through to close the file.
ErrFileCsvStep:

        Select Case Err.Number ' エラー番号を取得する。
            Case 53
                MsgBox("指定されたファイルが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case 70
                If MsgBox("ディスクに書き込みできません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, _
                "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 68, 71
                If MsgBox("ディスクの準備ができていません。", MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, _
                "エラー") = MsgBoxResult.Retry Then
                    Err.Clear()
                    Resume
                End If
                Err.Clear()
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", MsgBoxStyle.Exclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。" & "エラー原因を取り除いて、やり直してください。", MsgBoxStyle.Exclamation, _
            "エラー")
                Err.Clear()
        End Select

        ' Errors are ignored here, so closing a file that never opened does not raise again.
        On Error Resume Next ' エラーが発生しても無視して次の文へ。
        FileClose(intF)



    End Sub


    ''' <summary>
    ''' Rebuilds PFont from gstrRFontBold (style bit 1) and gstrRFontItalic (style bit 2). When both
    ''' gintIttePrintFLG and ItteVFLG are positive, both flags are inverted. A True flag converts to
    ''' -1; And with 1 or 2 keeps that bit, and Abs keeps it positive. So bold True and italic False
    ''' give style 1 normally, and style 2 inverted.
    ''' </summary>
    Sub FontBI(ByVal ItteVFLG As Short)
        If gintIttePrintFLG > 0 And ItteVFLG > 0 Then
            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And CInt(Not gstrRFontBold)) Or Math.Abs(2 And CInt(Not gstrRFontItalic)), FontStyle))
        Else
            PFont = New Font(PFont.FontFamily, PFont.SizeInPoints, CType(Math.Abs(1 And CInt(gstrRFontBold)) Or Math.Abs(2 And CInt(gstrRFontItalic)), FontStyle))
        End If
    End Sub
End Module
