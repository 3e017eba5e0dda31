' Edits the settings kept under the "OBI" registry section: a start number, a day count and a
' period count, six rows of weekday, period and text, and two rows of weekday and text. On load it
' numbers the qualifying cells of the gintKihon grid into gintobiNum, which sets the upper bound
' for the start number, then fills every box from the shared global arrays. Each box's Leave
' handler checks the input and, if it is valid, writes it to its global and to the registry
' through SaveSetting. Each KeyPress handler runs that same Leave handler on Enter and moves focus
' on only when FlgErr is still 0 afterwards.
Partial Friend Class frmMOption
    '帯スライドのオプション
    '曜日りストのポインター
    Dim L2, L0, L1, L3 As Short
    Dim JNO, Jnum As Short
    ''' <summary>
    ''' Shared error flag. Every Leave handler first sets it to 0 and sets it to 1 when it rejects
    ''' input. The KeyPress handlers read it right after calling Leave to decide whether focus may
    ''' move to the next box.
    ''' </summary>
    Dim FlgErr As Short

    ''' <summary>
    ''' Closes this form, then shows frmsasikae, brings it to the front and restores it from a
    ''' minimized or maximized state. Because of On Error Resume Next, any failing step is skipped
    ''' silently and the rest still run.
    ''' </summary>
    Private Sub com2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles com2.Click
        On Error Resume Next
        Me.Close()
        frmsasikae.Show()
        frmsasikae.BringToFront()
        frmsasikae.WindowState = FormWindowState.Normal
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes only this form; it does not bring any other form forward, unlike com2.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Application.DoEvents()
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub frmMOption_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 317
        Me.Height = 340
        '曜日リストのポインター
        Text3 = New System.Windows.Forms.TextBox() {Nothing, _Text3_1, _Text3_2, _Text3_3, _Text3_4, _Text3_5, _Text3_6}
        ' Slot 0 of each array stays Nothing so the indexes line up with the 1-based loops below
        ' and with the 1-based global arrays the Leave handlers index through Tag.
        Text4 = New System.Windows.Forms.TextBox() {Nothing, _Text4_1, _Text4_2, _Text4_3, _Text4_4, _Text4_5, _Text4_6}
        Text5 = New System.Windows.Forms.TextBox() {Nothing, _Text5_1, _Text5_2, _Text5_3, _Text5_4, _Text5_5, _Text5_6}
        Text6 = New System.Windows.Forms.TextBox() {Nothing, _Text6_1, _Text6_2}
        Text7 = New System.Windows.Forms.TextBox() {Nothing, _Text7_1, _Text7_2}

        ' Numbers, in day-major order, every cell whose iNM code is 1, 9, 17 or 57. If only cells
        ' (1,3) and (2,1) match, they get 1 and 2 and gintObiMax becomes 2. The array is cleared
        ' first, so cells that match no longer keep a number from an earlier load.
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        gintObiMax = 0
        For i As Short = 1 To gintDay
            For j As Short = 1 To gintHour
                Select Case gintKihon.iNM(i, j)
                    Case 1, 9, 17, 57
                        gintObiMax = gintObiMax + 1
                        gintobiNum(i, j) = gintObiMax
                End Select
            Next
        Next
        ' Keeps a stored start number inside the new count. For example, a start of 5 with only 2
        ' numbered cells falls back to 1.
        If gintObiStart > gintObiMax Then gintObiStart = 1

        Text1.Text = CStr(gintObiStart)
        _Text2_0.Text = CStr(gintObiDay)
        _Text2_1.Text = CStr(gintObiHour)
        ' A zero code shows as an empty box. Otherwise the box shows the first character of the
        ' gstrYOUBI entry for the stored weekday code.
        For i As Short = 1 To 6
            If gintObiFD(i) = 0 Then
                Text3(i).Text = ""
            Else
                Text3(i).Text = Strings.Left(gstrYOUBI(gintObiFD(i)), 1)
            End If
            If gintObiFH(i) = 0 Then
                Text4(i).Text = ""
            Else
                Text4(i).Text = Trim(CStr(gintObiFH(i)))
            End If
            Text5(i).Text = gstrObiFL(i)
        Next
        For i As Short = 1 To 2
            If gintObiGD(i) = 0 Then
                Text6(i).Text = ""
            Else
                Text6(i).Text = Strings.Left(gstrYOUBI(gintObiGD(i)), 1)
            End If
            Text7(i).Text = gstrObiGL(i)
        Next
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Control arrays for the row boxes. They are Nothing until Load fills them, so the loops in
    ''' Load must not run before that assignment.
    ''' </summary>
    Dim Text3() As TextBox
    Dim Text4() As TextBox
    Dim Text5() As TextBox
    Dim Text6() As TextBox
    Dim Text7() As TextBox

    ''' <summary>
    ''' Whenever the window is in normal state, resizing snaps it back to a fixed size scaled by
    ''' GSngSysFntHRatio. With a ratio of 1.25 the width becomes 327 / 1.25 = 261.6, which is
    ''' converted to an integer pixel size. This overrides the 317 by 340 set in Load.
    ''' </summary>
    Private Sub frmMOption_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = Windows.Forms.FormWindowState.Normal Then
            Me.Size = New Drawing.Size(327 / GSngSysFntHRatio, 356 / GSngSysFntHRatio)
        End If
    End Sub

    ''' <summary>
    ''' On Enter, runs the same check the Leave event does and moves to the first weekday box only
    ''' when that check passes.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text1_Leave(Text1, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            _Text3_1.Focus()
        End If
EventExitSub:
        ' A KeyAscii of 0 turns into Chr(0), and Handled keeps the TextBox from inserting the
        ' Enter key or beeping.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Validates the start number against the count computed in Load. On failure, the global and
    ''' the registry keep their previous values, and focus returns to the box.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        FlgErr = 0
        ' Turns full-width characters into half-width so that IsNumeric and Val accept input such
        ' as "１２", which becomes "12".
        Text1.Text = StrConv(Text1.Text, vbNarrow)
        If IsNumeric(Text1.Text) = True Then
            If Val(Text1.Text) > 0 And Val(Text1.Text) <= gintObiMax Then
                ' Relies on implicit string-to-Short conversion. A decimal entry such as "2.5"
                ' passes the range test with Val 2.5 and is then rounded when stored.
                GintObiStart = Text1.Text
                SaveSetting(gconstRegName, "OBI", "Start", CStr(GintObiStart))
            Else
                MsgBox("開始の番号は、帯の範囲内で指定してください")
                Text1.Focus()
                FlgErr = 1
                Exit Sub
            End If
        Else
            MsgBox("開始番号は数字で入力してください")
            Text1.Focus()
            FlgErr = 1
            Exit Sub
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Tag 0 is the day box and Tag 1 the period box. Enter moves from day to period, and from
    ''' period back to the start box.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text2_1.KeyPress, _Text2_0.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text2_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            If IND = 0 Then
                _Text2_1.Focus()
            Else
                Text1.Focus()
            End If
        Else
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Tag selects the range: days must be 1 to 12 and periods 1 to 16. The period count is also
    ''' the upper bound that Text4_Leave applies. Period values already stored are not rechecked
    ''' when this count gets smaller.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text2_1.Leave, _Text2_0.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        eventSender.Text = StrConv(eventSender.Text, vbNarrow)
        If IsNumeric(eventSender.Text) = True Then
            Select Case IND
                Case 0
                    If Val(eventSender.Text) > 0 And Val(eventSender.Text) < 13 Then
                        gintObiDay = eventSender.Text
                        SaveSetting(gconstRegName, "OBI", "Day", CStr(gintObiDay))
                    Else
                        MsgBox("時間割の日数は、１～１２日の範囲内で指定してください")
                        eventSender.Focus()
                        FlgErr = 1
                        Exit Sub
                    End If
                Case 1
                    If Val(eventSender.Text) > 0 And Val(eventSender.Text) < 17 Then
                        gintObiHour = eventSender.Text
                        SaveSetting(gconstRegName, "OBI", "Hour", CStr(gintObiHour))
                    Else
                        MsgBox("時間割の時限は、１～１６時限の範囲内で指定してください")
                        eventSender.Focus()
                        FlgErr = 1
                        Exit Sub
                    End If
            End Select
        Else
            MsgBox("数字で入力してください")
            eventSender.Focus()
            FlgErr = 1
            Exit Sub
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter moves from a row's weekday box to the period box of the same row; Tag gives the row
    ''' from 1 to 6.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text3_6.KeyPress, _Text3_5.KeyPress, _Text3_4.KeyPress, _Text3_3.KeyPress, _Text3_2.KeyPress, _Text3_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text3_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            Select Case IND
                Case 1
                    _Text4_1.Focus()
                Case 2
                    _Text4_2.Focus()
                Case 3
                    _Text4_3.Focus()
                Case 4
                    _Text4_4.Focus()
                Case 5
                    _Text4_5.Focus()
                Case 6
                    _Text4_6.Focus()
            End Select
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' An empty or all-blank box clears the weekday to 0. Any other input is cut to its first
    ''' character and mapped from 月 through 日 to the codes 1 through 7. For example, Tag 3 with "水曜"
    ''' becomes "水", sets gintObiFD(3) to 3 and saves FD3 as 3.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text3_6.Leave, _Text3_5.Leave, _Text3_4.Leave, _Text3_3.Leave, _Text3_2.Leave, _Text3_1.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        If Trim(eventSender.Text) = "" Then
            GintObiFD(IND) = 0
            SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(gintObiFD(IND)))
            ' A cleared box counts as valid, so FlgErr stays 0 and Enter still advances.
            Exit Sub
        End If
        eventSender.Text = Strings.Left(eventSender.Text, 1)
        Select Case eventSender.Text
            Case "月"
                gintObiFD(IND) = 1
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(1))

            Case "火"
                gintObiFD(IND) = 2
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(2))

            Case "水"
                gintObiFD(IND) = 3
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(3))

            Case "木"
                gintObiFD(IND) = 4
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(4))

            Case "金"
                gintObiFD(IND) = 5
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(5))

            Case "土"
                gintObiFD(IND) = 6
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(6))

            Case "日"
                gintObiFD(IND) = 7
                SaveSetting(gconstRegName, "OBI", "FD" & Trim(CStr(IND)), CStr(7))
            Case Else
                MsgBox("曜日を漢字で指定してください（月火水木金土日）。削除するときは空白を入力します")
                eventSender.Focus()
                FlgErr = 1
                Exit Sub
        End Select
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter moves from a row's period box to the text box of the same row.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text4_6.KeyPress, _Text4_5.KeyPress, _Text4_4.KeyPress, _Text4_3.KeyPress, _Text4_2.KeyPress, _Text4_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text4_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            Select Case IND
                Case 1
                    _Text5_1.Focus()
                Case 2
                    _Text5_2.Focus()
                Case 3
                    _Text5_3.Focus()
                Case 4
                    _Text5_4.Focus()
                Case 5
                    _Text5_5.Focus()
                Case 6
                    _Text5_6.Focus()
            End Select
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' A blank box clears the period to 0. Otherwise the narrowed number must lie between 1 and the
    ''' current period count. With a count of 6, an entry of "７" becomes "7" and is rejected.
    ''' </summary>
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text4_6.Leave, _Text4_5.Leave, _Text4_4.Leave, _Text4_3.Leave, _Text4_2.Leave, _Text4_1.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        If Trim(eventSender.Text) = "" Then
            GintObiFH(IND) = 0
            SaveSetting(gconstRegName, "OBI", "FH" & Trim(CStr(IND)), CStr(gintObiFH(IND)))
            Exit Sub
        Else
            eventSender.Text = StrConv(eventSender.Text, vbNarrow)
            If IsNumeric(eventSender.Text) = True Then
                If Val(eventSender.Text) > 0 And Val(eventSender.Text) <= gintObiHour Then
                    gintObiFH(IND) = eventSender.Text
                    SaveSetting(gconstRegName, "OBI", "FH" & Trim(CStr(IND)), CStr(gintObiFH(IND)))
                Else
                    MsgBox("時間割の時限は、時間割の範囲内で指定してください")
                    eventSender.Focus()
                    FlgErr = 1
                    Exit Sub
                End If
            Else
                MsgBox("数字で入力してください")
                eventSender.Focus()
                FlgErr = 1
                Exit Sub
            End If
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter moves from a row's text box to the next row's weekday box, and row 6 wraps round to
    ''' row 1. The six rows therefore form one cycle of weekday, period and text.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text5_6.KeyPress, _Text5_5.KeyPress, _Text5_4.KeyPress, _Text5_3.KeyPress, _Text5_2.KeyPress, _Text5_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text5_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            Select Case IND
                Case 1
                    _Text3_2.Focus()
                Case 2
                    _Text3_3.Focus()
                Case 3
                    _Text3_4.Focus()
                Case 4
                    _Text3_5.Focus()
                Case 5
                    _Text3_6.Focus()
                Case Else
                    _Text3_1.Focus()
            End Select
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the trimmed text without any check, so FlgErr always ends at 0. The registry key is
    ''' FJ plus the row number, which differs from the array name.
    ''' </summary>
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text5_6.Leave, _Text5_5.Leave, _Text5_4.Leave, _Text5_3.Leave, _Text5_2.Leave, _Text5_1.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        gstrObiFL(IND) = Trim(eventSender.Text)
        SaveSetting(gconstRegName, "OBI", "FJ" & Trim(CStr(IND)), gstrObiFL(IND))
    End Sub


    ''' <summary>
    ''' Enter moves from one of the two extra weekday boxes to the text box of the same row.
    ''' </summary>
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text6_2.KeyPress, _Text6_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text6_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            Select Case IND
                Case 1
                    _Text7_1.Focus()
                Case 2
                    _Text7_2.Focus()
            End Select
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same weekday mapping and blank rule as Text3_Leave, but writes gintObiGD and saves
    ''' under GD plus the row number.
    ''' </summary>
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text6_2.Leave, _Text6_1.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        If Trim(eventSender.Text) = "" Then
            gintObiGD(IND) = 0
            SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(gintObiGD(IND)))
            Exit Sub
        End If
        eventSender.Text = Strings.Left(eventSender.Text, 1)
        Select Case eventSender.Text
            Case "月"
                gintObiGD(IND) = 1
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(1))

            Case "火"
                gintObiGD(IND) = 2
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(2))

            Case "水"
                gintObiGD(IND) = 3
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(3))

            Case "木"
                gintObiGD(IND) = 4
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(4))

            Case "金"
                gintObiGD(IND) = 5
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(5))

            Case "土"
                gintObiGD(IND) = 6
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(6))

            Case "日"
                gintObiGD(IND) = 7
                SaveSetting(gconstRegName, "OBI", "GD" & Trim(CStr(IND)), CStr(7))
            Case Else
                MsgBox("曜日を漢字で指定してください（月火水木金土日）。削除するときは空白を入力します")
                eventSender.Focus()
                FlgErr = 1
                Exit Sub
        End Select
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Enter from the first extra text box moves to the second weekday box; from the second it
    ''' moves to the com2 button.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text7_2.KeyPress, _Text7_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim IND As Short
        IND = eventSender.Tag
        '値が変化した場合、KeyAsciiを０（ゼロ）にする
        If KeyAscii = 13 Then
            Call Text7_Leave(eventSender, New System.EventArgs())
            KeyAscii = 0
            If FlgErr = 1 Then GoTo EventExitSub
            If IND = 1 Then
                _Text6_2.Focus()
            Else
                com2.Focus()
            End If
        End If
EventExitSub:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the trimmed text unchecked under GJ plus the row number, so Enter here always
    ''' advances.
    ''' </summary>
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text7_2.Leave, _Text7_1.Leave
        Dim IND As Short
        IND = eventSender.Tag
        FlgErr = 0
        gstrObiGL(IND) = Trim(eventSender.Text)
        SaveSetting(gconstRegName, "OBI", "GJ" & Trim(CStr(IND)), gstrObiGL(IND))
    End Sub

End Class
