''' <summary>
''' Refills a combo box from one of four global name tables (lessons, teachers, classes, rooms).
''' Index 0 always holds "未設定", so item T lines up with table entry T. Each routine compares the
''' caller's flag with a module-level value and returns at once if they match. Otherwise it rebuilds
''' the list and then sets the flag to that value, so the list is rebuilt only after the flag
''' changes. Errors are suppressed, and the box is left enabled but hidden.
''' </summary>
Module modShell

    Sub LessonCHG(ByRef comboL As ComboBox, ByRef LCHGFlg0 As Integer)

        If LCHGFlg0 = LCHGFlg3 Then
            Exit Sub
        End If

        ' From here any failing step is skipped, and the flag is still set at the end.
        On Error Resume Next


        Dim T As Integer, j As Integer
        j = 0
        comboL.Enabled = False
        comboL.Items.Clear()
        comboL.Items.Insert(0, "未設定")
        ' Along with loading the items, this loop finds j, the longest trimmed name length, which
        ' sizes the width below.
        For T = 1 To gintLesson
            comboL.Items.Insert(T, Trim(Lesson(T).strName))
            If j < Len(Trim(Lesson(T).strName)) Then
                j = Len(Trim(Lesson(T).strName))
            End If
        Next
        If j > 7 Then
            ' The width grows only for names longer than seven characters; for example, j=10 gives
            ' (1500+3*140)/15 = 128.
            comboL.Width = (1500 + ((j - 7) * 140)) / 15
        End If
        ' The combo is left hidden, so the caller must show it.
        comboL.Visible = False
        comboL.Enabled = True

        LCHGFlg0 = LCHGFlg3

        ' Clears any error left by the On Error Resume Next steps, so the caller sees none.
        Err.Clear()
    End Sub

    Sub TeachCHG(ByRef comboT As ComboBox, ByRef TCHGFlg0 As Integer)

        If TCHGFlg0 = TCHGFlg3 Then
            Exit Sub
        End If

        On Error Resume Next


        Dim T As Integer, j As Integer
        j = 0
        comboT.Enabled = False
        comboT.Items.Clear()
        comboT.Items.Insert(0, "未設定")
        For T = 1 To gintTeach
            comboT.Items.Insert(T, Trim(Teach(T).strName))
            If j < Len(Trim(Teach(T).strName)) Then
                j = Len(Trim(Teach(T).strName))
            End If
        Next
        If j > 7 Then
            comboT.Width = (1500 + ((j - 7) * 140)) / 15
        End If
        comboT.Visible = False
        comboT.Enabled = True

        TCHGFlg0 = TCHGFlg3

        Err.Clear()
    End Sub

    '' comboCのリストの入れ替え
    Sub ClassCHG(ByRef comboC As ComboBox, ByRef CCHGFlg0 As Integer)


        If CCHGFlg0 = CCHGFlg3 Then
            Exit Sub
        End If

        On Error Resume Next


        Dim T As Integer, j As Integer, k As Integer
        j = 0
        comboC.Enabled = False
        ' Stores the drop-down limit before the refill so that it can be put back afterwards.
        k = comboC.MaxDropDownItems
        comboC.Items.Clear()
        comboC.Items.Insert(0, "未設定")
        For T = 1 To gintClass
            comboC.Items.Insert(T, Trim(Class_Renamed(T).strName))
            If j < Len(Trim(Class_Renamed(T).strName)) Then
                j = Len(Trim(Class_Renamed(T).strName))
            End If
        Next
        ' If the limit rose above the stored value, the stored value is put back.
        If k < comboC.MaxDropDownItems Then
            comboC.MaxDropDownItems = k
        End If
        If j > 7 Then
            comboC.Width = (1500 + ((j - 7) * 140)) / 15
        End If
        comboC.Visible = False
        comboC.Enabled = True

        CCHGFlg0 = CCHGFlg3


        Err.Clear()
    End Sub

    '' comboRのリストの入れ替え
    Sub RoomCHG(ByRef comboR As ComboBox, ByRef RCHGFlg0 As Integer)


        If RCHGFlg0 = RCHGFlg3 Then
            Exit Sub
        End If

        On Error Resume Next


        Dim T As Integer, j As Integer, k As Integer
        j = 0
        comboR.Enabled = False
        k = comboR.MaxDropDownItems
        comboR.Items.Clear()
        comboR.Items.Insert(0, "未設定")
        For T = 1 To gintRoom
            comboR.Items.Insert(T, Trim(Room(T).strName))
            If j < Len(Trim(Room(T).strName)) Then
                j = Len(Trim(Room(T).strName))
            End If
        Next
        If k < comboR.MaxDropDownItems Then
        End If
        If j > 7 Then
            comboR.Width = (1500 + ((j - 7) * 140)) / 15
        End If
        comboR.Visible = False
        comboR.Enabled = True

        RCHGFlg0 = RCHGFlg3
        Err.Clear()
    End Sub
End Module
