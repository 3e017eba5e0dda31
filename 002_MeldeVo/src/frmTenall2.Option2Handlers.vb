' Handles the four Option2 radio buttons. Each button stands for a saved display layout: its index
' comes from the button's Tag, and its settings live in the registry section "SIZE" plus that
' index. Checking a button loads that layout's grid counts, spacing, window size, check boxes and
' Option1 choice. It then records the layout as iSizeSEL and re-runs the resize handler so the
' form is laid out again. Double-clicking a button asks for a new layout name, shows it on the
' button and saves it. The shared field sAA holds the index string that every handler uses to
' build the section name.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_4.CheckedChanged, _Option2_3.CheckedChanged, _Option2_2.CheckedChanged, _Option2_1.CheckedChanged

        ' While sFin is False, no settings are loaded or saved.
        If sFin = False Then Exit Sub

        With Me

            ' CheckedChanged fires for the button losing the check as well as the one gaining it,
            ' so only the newly checked button goes on.
            If eventSender.Checked Then

                Dim Index As Integer = eventSender.Tag

                ' This guard tests the current selection, not the clicked button; the clicked
                ' button's Enabled state is tested separately below.
                If Option2(iSizeSEL).Enabled = False Then Exit Sub

                sAA = Trim(CStr(Index))

                ' Scroll positions are reset so the newly loaded layout is shown from its start.
                Hbar.Value = Hbar.Minimum

                Vbar.Value = Vbar.Minimum


                If gstrItiranSettei(Index) = "" Then

                    If Option2(Index).Text.Contains("デザイン") Then
                        If Me.Visible = True Then

                            Dim wkStr As String

                            wkStr = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(Index))
                            If Trim(wkStr) <> "" Then
                                Option2(Index).Text = Trim(wkStr)
                                ' The length-based term is multiplied by zero, so 8 is passed
                                ' whatever the name length.
                                Option2(Index).Font = CFontSize(Option2(Index).Font, 8 + CShort((Len(Trim(wkStr)) > 4) + (Len(Trim(wkStr)) > 6) + (Len(Trim(wkStr)) > 7)) * 0)
                                gstrItiranSettei(Index) = Option2(Index).Text
                            End If

                            ' This is written even when the input was blank, in which case the
                            ' unchanged name is saved again.
                            SaveSetting(gconstRegName, "SIZE" & sAA, "SetteiName", gstrItiranSettei(Index))

                        End If

                    End If

                End If

                If Option2(Index).Enabled = True Then

                    ' Each value defaults to its current value if not yet saved, and a
                    ' non-positive result falls back to 8, 12 or 8.
                    YMAX = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "YMAX", CStr(YMAX)))
                    If YMAX <= 0 Then YMAX = 8
                    XMAX = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "XMAX", CStr(XMAX)))
                    If XMAX <= 0 Then XMAX = 12
                    Hiritu = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Hiritu", CStr(Hiritu)))
                    If Hiritu <= 0 Then Hiritu = 8
                    ' The spacing default is derived from the form height: with Height 600 and
                    ' YMAX 8, (9000 - 2320) / 9 = 742.2 gives 742. Xdiff then defaults to 742 * 8
                    ' / 5 = 1187.
                    Ydiff = CInt(GetSetting(gconstRegName, "SIZE" & sAA, "Ydiff", CStr((15 * Me.Height - 2320) / (YMAX + 1.0F))))
                    Xdiff = CInt(GetSetting(gconstRegName, "SIZE" & sAA, "Xdiff", CStr((Ydiff * Hiritu) / 5)))
                    iYOKOFLG = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "iYokoFLG", CStr(iYOKOFLG)))
                    iNokoriDisp = 10
                    BSFLG = CBool(GetSetting(gconstRegName, "SIZE" & sAA, "BSFLG", CStr(True)))

                End If


                If Me.WindowState = FormWindowState.Normal Then

                    ' Sizes are stored at 15 times the form units, and 15/225 scales them back by
                    ' 1/15: a stored 9000 gives a Height of 600.
                    Me.Height = 15 / 225 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE" & sAA, "TenaHei", CStr(15 * Me.Height))))
                    Me.Width = 15 / 225 * Math.Abs(CDbl(GetSetting(gconstRegName, "SIZE" & sAA, "Tenawid", CStr(15 * Me.Width))))

                End If

                ' The defaults leave the first two boxes checked and the other two clear.
                Me._Check1_0.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk10", CStr(1)))
                Me._Check1_1.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk11", CStr(1)))
                Me._Check1_2.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk12", CStr(0)))
                Me._Check1_3.CheckState = CShort(GetSetting(gconstRegName, "SIZE" & sAA, "Chk13", CStr(0)))
                ' AOption is used as an index into Option1, defaulting to 1.
                Me.Option1(CInt(GetSetting(gconstRegName, "SIZE" & sAA, "AOption", CStr(1)))).Checked = True

                ' The settings above load even for a disabled button, but only an enabled one
                ' becomes the saved selection.
                If Option2(Index).Enabled = True Then

                    iSizeSEL = Index

                    SaveSetting(gconstRegName, "SIZE", "iSizeSEL", CStr(iSizeSEL))

                    ' Calling the resize handler applies the newly loaded sizes to the layout.
                    Call frmTenall2_Resize(Me, New System.EventArgs())

                End If

            End If

        End With
    End Sub
    ''' <summary>
    ''' Runs the same naming prompt as CheckedChanged but with no conditions. It overwrites sAA,
    ''' which CheckedChanged also reads. Option2_DoubleClick2 repeats this logic for the DoubleClick
    ''' event, so any change must be made in both.
    ''' </summary>
    Private Sub Option2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick, _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick


        Dim iIndex As Integer
        Dim iTag As Integer
        Dim wkStr As String
        iTag = eventSender.tag
        iIndex = iTag
        sAA = iIndex.ToString
        wkStr = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(iIndex))
        If Trim(wkStr) <> "" Then
            Option2(iIndex).Text = Trim(wkStr)
            Option2(iIndex).Font = CFontSize(Option2(iIndex).Font, 8 + CShort((Len(Trim(wkStr)) > 4) + (Len(Trim(wkStr)) > 6) + (Len(Trim(wkStr)) > 7)) * 0)
            gstrItiranSettei(iIndex) = Option2(iIndex).Text
        End If

        SaveSetting(gconstRegName, "SIZE" & sAA, "SetteiName", gstrItiranSettei(iIndex))

    End Sub

    Private Sub Option2_DoubleClick2(ByVal sender As Object, ByVal e As EventArgs) Handles _Option2_4.DoubleClick, _Option2_3.DoubleClick, _Option2_2.DoubleClick, _Option2_1.DoubleClick

        Dim iIndex As Integer
        Dim iTag As Integer
        Dim wkStr As String
        iTag = sender.tag
        iIndex = iTag
        sAA = iIndex.ToString
        wkStr = InputBox("四文字以下で「ｸﾗｽ用」や「教師用」など分かり易い表示設定名を入力してください", "表示設定名変更", gstrItiranSettei(iIndex))
        If Trim(wkStr) <> "" Then
            Option2(iIndex).Text = Trim(wkStr)
            Option2(iIndex).Font = CFontSize(Option2(iIndex).Font, 8 + CShort((Len(Trim(wkStr)) > 4) + (Len(Trim(wkStr)) > 6) + (Len(Trim(wkStr)) > 7)) * 0)
            gstrItiranSettei(iIndex) = Option2(iIndex).Text
        End If

        SaveSetting(gconstRegName, "SIZE" & sAA, "SetteiName", gstrItiranSettei(iIndex))


    End Sub
    Private Sub Option2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Option2_4.KeyPress, _Option2_3.KeyPress, _Option2_2.KeyPress, _Option2_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Index As Integer
        Index = eventSender.Tag

        ' Escape sets gintCHUDAN only while gintDAME is 1.
        If KeyAscii = 27 And gintDAME = 1 Then gintCHUDAN = 1

        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of zero marks the key as handled.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

End Class
