Imports zenriria

Friend Module TestHelpers
    ''' <summary>The program's default form instances (My.Forms) of the UI thread.</summary>
    Friend Function Frm() As zenriria.My.MyProject.MyForms
        Return zenriria.My.MyProject.Forms
    End Function

    ''' <summary>メニュー項目をクリックする (モーダル画面を開くことがあるので Post)</summary>
    Friend Function ClickMenu(name As String) As Posted
        Return Post(Sub()
                        ' Opening (ToolStripMenuItem3) or starting (ToolStripMenuItem2) a year
                        ' clears gintUpdateFlg first, so a later value of 1 reflects only changes
                        ' made after it.
                        gintUpdateFlg = If(name = "ToolStripMenuItem3" OrElse name = "ToolStripMenuItem2", 0, gintUpdateFlg)
                        ' The item is found by property name through reflection, public or not;
                        ' for an unknown name GetProperty returns Nothing and the call throws.
                        Dim item = CType(GetType(zenriria.fmdiNenkan).GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Frm.fmdiNenkan, Nothing), ToolStripItem)
                        ' PerformClick runs the item's click handlers as a user click would.
                        item.PerformClick()
                    End Sub)
    End Function

    ''' <summary>ファイル→新規 (frmSinki) で年度と時間割ファイルを指定して OK する</summary>
    Friend Sub NewYear(timetable As String, year As Integer)
        ClickMenu("ToolStripMenuItem2").Finish()
        Dim sinki = WaitForm("frmSinki")
        Ui(Sub()
               ' The year goes in as text, and the timetable path is resolved in the work folder.
               Frm.frmSinki.txtNendo.Text = CStr(year)
               Frm.frmSinki.txtJikanFile.Text = Work(timetable)
           End Sub)
        ' WaitGone makes sure the form has closed before the caller continues.
        Click(sinki, "_ComOkCan_0").Finish()
        WaitGone("frmSinki")
    End Sub

    ''' <summary>ファイル→開く で年間実績ファイルを読み込む</summary>
    Friend Sub OpenYear(Optional name As String = "year.idj")
        Dim p = ClickMenu("ToolStripMenuItem3")
        ' The posted click shows a file dialog that PickFile answers before the click is finished.
        PickFile(Work(name))
        p.Finish()
    End Sub

    ''' <summary>期間画面 (frmKikan 系) で月 (0=4月) と日を選ぶ</summary>
    Friend Sub SetRange(f As Form, m0 As Integer, d0 As Integer, m1 As Integer, d1 As Integer)
        Ui(Sub()
               '月を一度変えてから選ぶ (変更ありとして確認が出る)
               CType(f.Controls.Find("_cmbNenGetu_0", True)(0), ComboBox).SelectedIndex = (m0 + 1) Mod 12
               ' (m0 + 1) Mod 12 stays within 0 to 11, e.g. m0 = 11 first moves to 0 and then back
               ' to 11.
               CType(f.Controls.Find("_cmbNenGetu_0", True)(0), ComboBox).SelectedIndex = m0
               ' Days are listed from 1 at index 0, hence d0 - 1; a name not found makes Find
               ' return an empty array, and (0) throws.
               CType(f.Controls.Find("_hinichi_0", True)(0), ComboBox).SelectedIndex = d0 - 1
               CType(f.Controls.Find("_cmbNenGetu_1", True)(0), ComboBox).SelectedIndex = m1
               CType(f.Controls.Find("_hinichi_1", True)(0), ComboBox).SelectedIndex = d1 - 1
           End Sub)
    End Sub

    ''' <summary>期間画面をメニューから開き、期間を選んで OK し、確認に「はい」で答える</summary>
    Friend Function RunRangeDialog(menu As String, form As String, m0 As Integer, d0 As Integer, m1 As Integer, d1 As Integer) As String
        Dim p = ClickMenu(menu)
        Dim f = WaitForm(form)
        SetRange(f, m0, d0, m1, d1)
        Click(f, "_ComOkCancel_0")
        ' The OK click stays unfinished because it raises a modal question, whose text is returned
        ' so tests can check the wording.
        Dim question = Answer(DialogResult.Yes)
        p.Finish()
        Return question
    End Function

    ''' <summary>frmCalSet の月表示で、その日 (Nenkan の番号) の升目をクリックする</summary>
    Friend Function ClickDay(dayIndex As Integer) As Posted
        Return Post(Sub()
                        Dim cal = Frm.frmCalSet
                        For col = 0 To 6
                            For row = 0 To 5
                                ' CalendarGrid(col, row) holds the Nenkan index shown in that
                                ' cell, over 7 columns and 6 rows.
                                If CalendarGrid(col, row) = dayIndex Then
                                    Dim pic = cal.picCalender
                                    ' Cell centres: x is (col + 0.5) sevenths of the width, and y
                                    ' skips 0.78 of a seventh for the heading and adds (row + 0.5)
                                    ' sevenths, so a 700 × 700 box gives (250, 128) for col 2, row
                                    ' 0.
                                    Dim x = CInt((col + 0.5) * pic.Width / 7)
                                    Dim y = CInt(pic.Height / 7 * 0.78 + (row + 0.5) * pic.Height / 7)
                                    Raise(pic, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                                    Return
                                End If
                            Next
                        Next
                        ' A day outside the shown month throws inside the posted action.
                        Throw New Exception("day not shown")
                    End Sub)
    End Function
End Module
