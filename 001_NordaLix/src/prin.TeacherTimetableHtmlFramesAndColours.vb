' Writes the selected teachers' timetables as a framed HTML set (an index frameset, a menu page
' and one numbered page per teacher) and supplies colour helpers for classes, rooms, lessons,
' Sentaku entries and teachers. The HTML routine reads the selection in WKintPrnOptTeach and the
' slot data in InTeach and InTeach2. It derives every page name from the one file the user chose,
' so frameset, menu links and page files only match because they share one base name, extension
' and three-digit counter. Control overloads of the colour helpers set ForeColor, while Object
' overloads ignore the object and leave a brush in the shared PBrush.
Option Strict Off
Option Explicit On
Partial Module prin



    ''' <summary>
    ''' Writes the frameset, then the menu page, then one page per selected teacher; any trapped
    ''' error ends the run at errHand, so pages after the failing one are not written.
    ''' </summary>
    Public Sub prnTeaKekaDispHFr()
        ' Slot 0 of WKintPrnOptTeach holds the number of selected teachers and slots 1 onward hold
        ' their Teach indexes; with none selected no file is touched.
        If WKintPrnOptTeach(0).iNum = 0 Then
            Exit Sub
        End If
        
        ''WWWWW先生解釈フレーム付WWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWWW
        Dim strFilePath As String
        Dim strFileDrv As String
        Dim strFileDir As String
        
        Dim prnFileName As String
        Dim prnFileExt As String
        Dim fullData As String
        Dim prnFileInput As String
        Dim fileNum As Integer
        
        strFilePath = fstrGetPathName(-16, "TeachJikan.html")
        ' An empty path means no target was chosen, so nothing is written.
        If strFilePath = "" Then
            Exit Sub
        End If
        
        ' Going by later use, strFileDrv is the folder every generated page is written into and
        ' strFileDir is the bare file name the base name and extension are split from.
        Call SeparatePathAndFileName(strFilePath, strFileDrv, strFileDir)
        
        fullData = strFileDir
        ' The first piece is the base name and the last the extension, so "TeachJikan.html" gives
        ' "TeachJikan" and "html"; middle pieces are dropped ("a.b.html" gives "a" and "html"),
        ' and a name without a dot yields the whole name as both.
        Dim strfile As Object = Split(fullData, ".", 100, CompareMethod.Text)
        Dim uFile As Integer = UBound(strfile)
        prnFileName = strfile(0)
        prnFileExt = strfile(uFile)
        intLetters = gintLetters
        ' intLetters is passed to fstrMoji for the day headings below; a setting of 6 is turned
        ' into 99 before that call.
        If gintLetters = 6 Then
            intLetters = 99
        End If
               
        prnFileInput = strFilePath
        fileNum = FreeFile
        ' Opening and writing the index file are trapped here.
        On Error GoTo errHand
        ' The chosen file itself becomes the frameset: a 15% left frame loads page 000 (the menu)
        ' and the right frame "mainA" starts on page 001, the first teacher's page.
        FileOpen(fileNum, prnFileInput, OpenMode.Output)
        PrintLine(fileNum, "<html>")
        PrintLine(fileNum, "<head>")
        PrintLine(fileNum, "<Title>＜先生の授業時間割＞</Title>")
        PrintLine(fileNum, "</head>")
        PrintLine(fileNum, "<frameset cols=""15%,*"" framespacing=""1"" border=""1"" frameborder=""2"" > ")
        PrintLine(fileNum, "  <frame name=""menu"" target=""mainA"" src=""" & prnFileName & "000." & prnFileExt & """scrolling=""auto"" > ")
        PrintLine(fileNum, "  <frame name=""mainA"" target=""_self"" src=""" & prnFileName & "001." & prnFileExt & """scrolling=""auto"" > ")
        PrintLine(fileNum, "</frameset>")
        PrintLine(fileNum, "</html>")
        FileClose(fileNum)
        
        ' The menu page sits in the folder part next to the numbered pages, so its relative links
        ' resolve to them.
        prnFileInput = strFileDrv & "\" & prnFileName & "000." & prnFileExt
        fileNum = FreeFile
        On Error GoTo errHand
        FileOpen(fileNum, prnFileInput, OpenMode.Output)
        PrintLine(fileNum, "<html>")
        PrintLine(fileNum, "<head>")
        PrintLine(fileNum, "<Title>＜先生の授業時間割＞</Title>")
        PrintLine(fileNum, "</head>")
        PrintLine(fileNum, "<body>")
        PrintLine(fileNum, "<font size=""" & gstrHTMLSize & """>")
        PrintLine(fileNum, "<A NAME=""TOP""></A>")
        Print(fileNum, "<p>＜先生の授業時間割＞<br></p>")
        Print(fileNum, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")
        
        Dim jJ As Integer
        Dim kK As Integer
        Dim II As Integer
        Dim jCount As Integer
        Dim MM As Integer
        Dim NN As Integer
        Dim wC As Integer
        Dim wT As Integer
        Dim strHTMLtwork As String
        Dim intPitch As Integer
        Dim strData(16) As String
        Dim strPData(16) As String
        Dim strRData(16) As String
        Dim strLData(16) As String
        Dim N As Integer
        
        wC = 0
        For N = 1 To WKintPrnOptTeach(0).iNum
            wT = WKintPrnOptTeach(N).iNum
            wC = wC + 1
            ' Links are numbered by position in the selection, padded to three digits: wC = 7
            ' gives "0007", then Right keeps "007"; above 999 only the last three digits stay, so
            ' 1001 gives "001". target mainA loads the page into the right frame.
            PrintLine(fileNum, "<A href=""" & prnFileName & Right("000" & Trim(wC), 3) & "." & prnFileExt & """ target=""mainA"">" & Trim(Teach(wT).strName) & "</A><br>")
        Next N
        
        PrintLine(fileNum, "<br>")
        Print(fileNum, "　<A href=""" & gstrHTMLHome & """target=""_top"">戻る</A><br><p>")
        PrintLine(fileNum, "</font>")
        PrintLine(fileNum, "</body>")
        PrintLine(fileNum, "</html>")
        FileClose(fileNum)
        
        ' Restarting the counter makes page numbers line up with the menu links written above.
        wC = 0
        strHTMLtwork = ""
        Dim strhape() As String
        ' Fifteen slots, so day headings fill indexes 1 to 14; index 0 stays unused.
        strhape = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
        For II = 1 To gintDay
            If gintPrintDATE = 1 Then
                strhape(II) = gstrPrintDATE(II)
            Else
                strhape(II) = fstrMoji(gstrDay(II), intLetters, 1)
            End If
        Next II
        ' Day columns share 90% of the table and the hour column takes 5%: 5 days give 18% each (5
        ' + 90 = 95), 7 days give Int(12.86) = 12 each.
        intPitch = Int(90 / gintDay)
           
        For kK = 1 To WKintPrnOptTeach(0).iNum
            wT = WKintPrnOptTeach(kK).iNum
            wC = wC + 1
            ' Same numbering as the menu links, so menu entry N opens this teacher's page N.
            prnFileInput = strFileDrv & "\" & prnFileName & Right("000" & Trim(wC), 3) & "." & prnFileExt
            fileNum = FreeFile
            ' As for the two pages above, the handler stays on for the whole page, so a failed
            ' write also goes to errHand and a retry repeats that write.
            On Error GoTo errHand
            FileOpen(fileNum, prnFileInput, OpenMode.Output)
            PrintLine(fileNum, "<html>")
            PrintLine(fileNum, "<head>")
            PrintLine(fileNum, "<Title>＜先生の授業時間割＞</Title>")
            PrintLine(fileNum, "</head>")
            PrintLine(fileNum, "<body>")
            PrintLine(fileNum, "<font size=""" & gstrHTMLSize & """>")
            jCount = 0
            ' With teacher colouring on, the name is wrapped in a font tag whose colour comes from
            ' fstrRGBbColor of the teacher's stored colour.
            If (gintTColorFlg = 1) Then
                PrintLine(fileNum, "<p>先生：　<font color=" & fstrRGBbColor(Teach(wT).lngColor) & ">" & Trim(Teach(wT).strName) & "</font><br>")
            Else
                PrintLine(fileNum, "<p>先生：　" & Trim(Teach(wT).strName) & "<br>")
            End If
           
            PrintLine(fileNum, " ")
            PrintLine(fileNum, "<table border width=""95%""; cellpadding = ""4"" > ")
            PrintLine(fileNum, "<tr>")
            PrintLine(fileNum, "<td width=""5%""> </td>")
            For jJ = 1 To gintDay
                PrintLine(fileNum, "<td width=""" & Trim(Str(intPitch)) & "%""><font size=""" & gstrHTMLSize & """><center>" & Trim(strhape(jJ)) & "</center></font></td>")
            Next jJ
            PrintLine(fileNum, "</tr>")
                
            For MM = 1 To gintHour
                ' ReDim without Preserve empties all four arrays each hour, so a day with no text
                ' cannot show the previous hour's entry.
                ReDim strData(16)
                ReDim strPData(16)
                ReDim strRData(16)
                ReDim strLData(16)
                For II = 1 To gintDay
                    NN = (II - 1) * 8 + MM
                    If Not InTeach(wT).DDHH(II, MM).intNum(0) < 1 Then
                        jCount = jCount + 1
                    End If
                    ' Each cell gets four strings built from the same slot in InTeach and InTeach2
                    ' with mode 4; which one is shown is decided per flag below.
                    strData(II) = fstrJSLH(InTeach(wT).DDHH(II, MM), InTeach2(wT).DDHH(II, MM), wT, 4)
                    strPData(II) = fstrJSCH(InTeach(wT).DDHH(II, MM), InTeach2(wT).DDHH(II, MM), wT, 4)
                    strLData(II) = fstrJSRH(InTeach(wT).DDHH(II, MM), InTeach2(wT).DDHH(II, MM), wT, 4)
                    strRData(II) = fstrJJSSH(InTeach(wT).DDHH(II, MM), InTeach2(wT).DDHH(II, MM), wT, 4)
                Next II
               
                PrintLine(fileNum, "<tr>")
                PrintLine(fileNum, "<td><font size=""" & gstrHTMLSize & """><center>" & Trim(gstrHour(MM)) & "</center></font></td>")
                
                For jJ = 1 To gintDay
                    ' Print adds no line break, so a cell's parts stay on one HTML line until the
                    ' closing PrintLine.
                    Print(fileNum, "<td><font size=""" & gstrHTMLSize & """>")
                    ' Parts appear in flag order 1, 2, 4, 3, each followed by a break except the
                    ' last; with only flags 1 and 3 on a cell reads strData, a break, then
                    ' strRData.
                    If gintTPflg(1) > 0 Then
                        Print(fileNum, Trim(strData(jJ)) & "<br>")
                    End If
                    If gintTPflg(2) > 0 Then
                        Print(fileNum, Trim(strPData(jJ)) & "<br>")
                    End If
                    If gintTPflg(4) > 0 Then
                        Print(fileNum, Trim(strLData(jJ)) & "<br>")
                    End If
                    If gintTPflg(3) > 0 Then
                        Print(fileNum, Trim(strRData(jJ)))
                    End If
                    PrintLine(fileNum, "</font></td>")
                Next jJ
                PrintLine(fileNum, "</tr>")
            Next MM
                
            PrintLine(fileNum, "</table><p>")
            PrintLine(fileNum, "<br><p>")
            jCount = 0
            PrintLine(fileNum, "</font>")
            PrintLine(fileNum, "</body>")
            PrintLine(fileNum, "</html>")
            FileClose(fileNum)
        Next kK
        
        ' The completion message is shown only when GBolTextFile is set; otherwise the run ends
        ' silently.
        If GBolTextFile = True Then  ''追加分
            MsgBox(printEnd, , "終了")
        End If
        Exit Sub
        
' Error numbers follow the VB runtime codes: 53 file not found, 55 file already open, 57 device
' I/O, 61 disk full, 70 permission denied, 68 and 71 device not ready, 75 and 76 path errors.
errHand:
        Select Case Err.Number
            Case 53
                MsgBox("指定されたファイルが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 55
                MsgBox("指定されたファイルが使用中か、指定したフォルダが見つかりません。", vbExclamation, "エラー")
                Err.Clear()
            Case 57
                MsgBox("デバイス I/O エラーが起きました。", vbExclamation, "エラー")
                Err.Clear()
            Case 61
                MsgBox("ディスクの空き容量が不足しています。", vbExclamation, "エラー")
                Err.Clear()
            Case 70
                ' Resume re-runs the statement that failed, so Retry tries the same open or write
                ' again; Cancel drops to the FileClose below and the sub ends.
                If MsgBox("ディスクに書き込みできません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case 68, 71   ' ドライブがオープンしています。
                If MsgBox("ディスクの準備ができていません。", vbRetryCancel + vbExclamation, "エラー") = vbRetry Then
                    Err.Clear()
                    Resume
                Else
                    Err.Clear()
                End If
            Case 75, 76
                MsgBox("パスまたはフォルダが無効です。ディスクに書き込みできません。", vbExclamation, "エラー")
                Err.Clear()
            Case Else
                MsgBox("保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", vbExclamation, "エラー")
                Err.Clear()
        End Select
        ' Closes whichever file was open when the error hit; the remaining teacher pages are
        ' skipped.
        FileClose(fileNum)
        
    End Sub
    ''' <summary>
    ''' Colours the check box with the class's stored OLE colour when class colouring is on and CC
    ''' is within the class count; otherwise black.
    ''' </summary>
    Public Sub prnCColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef CC As Integer)
        ' Only an upper bound is checked, so a CC of 0 or less can fault; Resume Next then skips
        ' the assignment and ForeColor keeps its previous value.
        On Error Resume Next
        
        If gintCColorFlg = 1 Then
            If CC <= gintClass Then
                prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor)
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Else
            prnOBJ.ForeColor = System.Drawing.Color.Black
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' This overload leaves prnOBJ untouched and stores the colour in the shared PBrush for later
    ''' drawing, so the brush lasts only until the next setter call.
    ''' </summary>
    Public Sub prnCColorSet(ByRef prnOBJ As Object, ByRef CC As Integer)
        On Error Resume Next
        
        If gintCColorFlg = 1 Then
            If CC <= gintClass Then
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor))
            Else
                ' Brushes.Black is a shared system brush, while coloured cases create a new
                ' SolidBrush on each call.
                PBrush = System.Drawing.Brushes.Black
            End If
        Else
            PBrush = System.Drawing.Brushes.Black
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Same pattern as the class setter, using gintRColorFlg, the room count and Room colours.
    ''' </summary>
    Public Sub prnRColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef RR As Integer)
        On Error Resume Next
        
        If gintRColorFlg = 1 Then
            If RR <= gintRoom Then
                prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor)
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Else
            prnOBJ.ForeColor = System.Drawing.Color.Black
        End If
        Err.Clear()
    End Sub
    Public Sub prnRColorSet(ByRef prnOBJ As Object, ByRef RR As Integer)
        On Error Resume Next
        
        If gintRColorFlg = 1 Then
            If RR <= gintRoom Then
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor))
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Else
            PBrush = System.Drawing.Brushes.Black
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Same pattern for lessons, bounded by gintLesson.
    ''' </summary>
    Public Sub prnLColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef LL As Integer)
        On Error Resume Next
        
        If gintLColorFlg = 1 Then
            If LL <= gintLesson Then
                prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor)
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Else
            prnOBJ.ForeColor = System.Drawing.Color.Black
        End If
        Err.Clear()
    End Sub
    Public Sub prnLColorSet(ByRef prnOBJ As Object, ByRef LL As Integer)
        On Error Resume Next
        
        If gintLColorFlg = 1 Then
            If LL <= gintLesson Then
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor))
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Else
            PBrush = System.Drawing.Brushes.Black
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Sentaku entries get RadioButton, CheckBox and Object overloads; the control's type picks
    ''' which one runs.
    ''' </summary>
    Public Sub prnSColorSet(ByRef prnOBJ As System.Windows.Forms.RadioButton, ByRef SS As Integer)
        On Error Resume Next
        
        If gintSColorFlg = 1 Then
            If SS <= gintSJyugyo Then
                prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor)
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Else
            prnOBJ.ForeColor = System.Drawing.Color.Black
        End If
        Err.Clear()
    End Sub
    Public Sub prnSColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef SS As Integer)
        On Error Resume Next
        
        If gintSColorFlg = 1 Then
            If SS <= gintSJyugyo Then
                prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor)
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Else
            prnOBJ.ForeColor = System.Drawing.Color.Black
        End If
        Err.Clear()
    End Sub
    Public Sub prnSColorSet(ByRef prnOBJ As Object, ByRef SS As Integer)
        On Error Resume Next
        
        If gintSColorFlg = 1 Then
            If SS <= gintSJyugyo Then
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor))
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Else
            PBrush = System.Drawing.Brushes.Black
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Teacher colouring has only the brush form, bounded by gintTeach; unlike the others it does
    ''' not clear Err at the end.
    ''' </summary>
    Public Sub prnTColorSet(ByRef prnOBJ As Object, ByRef TT As Integer)
        On Error Resume Next
        
        If gintTColorFlg = 1 Then
            If TT <= gintTeach Then
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Teach(TT).lngColor))
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Else
            PBrush = System.Drawing.Brushes.Black
        End If
    End Sub
    ''' <summary>
    ''' One brush for a slot, coloured by class, room, lesson or teacher as gintJColorFlg selects.
    ''' </summary>
    Public Sub prnJColorSet(ByRef prnOBJ As Object, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer)
        On Error Resume Next
        
        ' No index is range-checked here; a failing lookup is skipped by Resume Next, and any flag
        ' other than 0 to 4 also leaves PBrush as it was.
        Select Case gintJColorFlg
            Case 0
                PBrush = System.Drawing.Brushes.Black
            Case 1
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor))
            Case 2
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor))
            Case 3
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor))
            Case 4
                PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Teach(TT).lngColor))
        End Select
        Err.Clear()
    End Sub
End Module
