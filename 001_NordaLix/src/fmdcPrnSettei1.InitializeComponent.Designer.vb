Partial Class fmdcPrnSettei1
    Inherits System.Windows.Forms.Form

    Public WithEvents _OptionMoji_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionMoji_0 As System.Windows.Forms.RadioButton
    Public WithEvents CheckMoji As System.Windows.Forms.CheckBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents ChkTate As System.Windows.Forms.CheckBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _optLetter_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_5 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optLetter_1 As System.Windows.Forms.RadioButton
    Public WithEvents _comPrnSetOK_2 As System.Windows.Forms.Button
    Public WithEvents _comPrnSetOK_0 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents _chkLsn_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkLsn_3 As System.Windows.Forms.CheckBox
    Public WithEvents _txtLsn_3 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_2 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_1 As System.Windows.Forms.Label
    Public WithEvents _txtLsn_0 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents _chkRom_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkRom_0 As System.Windows.Forms.CheckBox
    Public WithEvents _txtRom_3 As System.Windows.Forms.Label
    Public WithEvents _txtRom_2 As System.Windows.Forms.Label
    Public WithEvents _txtRom_1 As System.Windows.Forms.Label
    Public WithEvents _txtRom_0 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _chkTea_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkTea_2 As System.Windows.Forms.CheckBox
    Public WithEvents _txtTea_3 As System.Windows.Forms.Label
    Public WithEvents _txtTea_2 As System.Windows.Forms.Label
    Public WithEvents _txtTea_1 As System.Windows.Forms.Label
    Public WithEvents _txtTea_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _chkCls_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkCls_2 As System.Windows.Forms.CheckBox
    Public WithEvents _txtCls_3 As System.Windows.Forms.Label
    Public WithEvents _txtCls_2 As System.Windows.Forms.Label
    Public WithEvents _txtCls_1 As System.Windows.Forms.Label
    Public WithEvents _txtCls_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = mdi2019
        mdi2019.Show()
    End Sub

    ''' <summary>
    ''' Builds the text output window: the output form, saved setups, items and their order, a
    ''' sample of the output and the buttons on the left; names, letters, electives, separators
    ''' and marks on the right. Each control of a control array carries its index in Tag.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim k As Integer
        components = New System.ComponentModel.Container()
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        SuspendLayout()
        Panel1 = NewCtl(Of Panel)(Me, "Panel1", "", Nothing, 0, 0, 326, 562)
        Panel2 = NewCtl(Of Panel)(Me, "Panel2", "", Nothing, 326, 0, 334, 562)

        ' Left: output form, setups, items, sample and buttons.
        Frame2 = NewCtl(Of GroupBox)(Panel1, "Frame2", "出力する形式", Nothing, 4, 4, 318, 230)
        Dim kinds() As Object = {4, "先生時間割", 5, "クラス時間割", 10, "教室時間割", 7, "先生一覧", 8, "クラス一覧", 11, "教室一覧", 12, "科目一覧", 6, "残り駒", 1, "先生授業設定", _
                                 2, "クラス授業設定", 3, "選択授業設定", 32, "クラス名", 33, "教室名", 34, "科目名", 35, "先生名", 36, "授業簡単設定", 37, "学事システム用"}
        For k = 0 To kinds.Length \ 2 - 1
            CallByName(Me, "_Option3_" & kinds(2 * k), CallType.Set, NewCtl(Of RadioButton)(Frame2, "_Option3_" & kinds(2 * k), kinds(2 * k + 1), kinds(2 * k), If(k < 9, 8, 162), 18 + 20 * (k Mod 9), 150, 20))
        Next k
        _comPrnSetOK_4 = NewCtl(Of Button)(Frame2, "_comPrnSetOK_4", "学事システム用の出力設定", 4, 162, 198, 150, 26)
        setti = NewCtl(Of GroupBox)(Panel1, "setti", "出力設定（ダブルクリックで名前を変更）", Nothing, 4, 238, 318, 62)
        For k = 0 To 5
            CallByName(Me, "_Option2_" & k, CallType.Set, NewCtl(Of RadioButton)(setti, "_Option2_" & k, "出力設定" & (k + 1), k, 8 + 102 * (k Mod 3), 16 + 20 * (k \ 3), 100, 20))
        Next k
        Frame1 = NewCtl(Of GroupBox)(Panel1, "Frame1", "出力する項目と順番", Nothing, 4, 304, 318, 104)
        Frame5 = NewCtl(Of GroupBox)(Frame1, "Frame5", "クラス", Nothing, 4, 14, 76, 86)
        Frame4 = NewCtl(Of GroupBox)(Frame1, "Frame4", "先生", Nothing, 82, 14, 76, 86)
        Frame8 = NewCtl(Of GroupBox)(Frame1, "Frame8", "教室", Nothing, 160, 14, 76, 86)
        Frame9 = NewCtl(Of GroupBox)(Frame1, "Frame9", "科目", Nothing, 238, 14, 76, 86)
        Dim items()() As String = {New String() {"Cls", "科目名", "先生名", "授業ＩＤ", "教室名"}, New String() {"Tea", "科目名", "クラス名", "授業ＩＤ", "教室名"}, _
                                   New String() {"Rom", "科目名", "先生名", "授業ＩＤ", "クラス名"}, New String() {"Lsn", "クラス名", "先生名", "授業ＩＤ", "教室名"}}
        Dim frames() As GroupBox = {Frame5, Frame4, Frame8, Frame9}
        For f As Integer = 0 To 3
            For k = 0 To 3
                CallByName(Me, "_txt" & items(f)(0) & "_" & k, CallType.Set, NewCtl(Of Label)(frames(f), "_txt" & items(f)(0) & "_" & k, "", k, 2, 16 * (k + 1), 14, 14))
                CallByName(Me, "_chk" & items(f)(0) & "_" & k, CallType.Set, NewCtl(Of CheckBox)(frames(f), "_chk" & items(f)(0) & "_" & k, items(f)(k + 1), k, 16, 16 * (k + 1), 58, 16))
            Next k
        Next f
        GroupBox1 = NewCtl(Of GroupBox)(Panel1, "GroupBox1", "出力の例", Nothing, 4, 412, 318, 110)
        TextBox1 = NewCtl(Of TextBox)(GroupBox1, "TextBox1", "", Nothing, 6, 16, 306, 88)
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.WordWrap = False
        _comPrnSetOK_2 = NewCtl(Of Button)(Panel1, "_comPrnSetOK_2", "テキスト出力", 2, 4, 526, 156, 30)
        _comPrnSetOK_0 = NewCtl(Of Button)(Panel1, "_comPrnSetOK_0", "閉じる", 0, 166, 526, 156, 30)

        ' Right: names, letters, electives, separators and marks.
        Frame7 = NewCtl(Of GroupBox)(Panel2, "Frame7", "名称", Nothing, 4, 4, 326, 42)
        _Option1_0 = NewCtl(Of RadioButton)(Frame7, "_Option1_0", "名称を使用", 0, 8, 16, 100, 20)
        _Option1_1 = NewCtl(Of RadioButton)(Frame7, "_Option1_1", "略称１を使用", 1, 112, 16, 100, 20)
        _Option1_2 = NewCtl(Of RadioButton)(Frame7, "_Option1_2", "略称２を使用", 2, 216, 16, 104, 20)
        Frame6 = NewCtl(Of GroupBox)(Panel2, "Frame6", "出力文字数", Nothing, 4, 50, 326, 60)
        For k = 1 To 6
            CallByName(Me, "_optLetter_" & k, CallType.Set, NewCtl(Of RadioButton)(Frame6, "_optLetter_" & k, StrConv(CStr(k), VbStrConv.Wide) & If(k = 6, "文字以上", "文字"), k, 8 + 106 * ((k - 1) Mod 3), 16 + 20 * ((k - 1) \ 3), 104, 20))
        Next k
        Frame15 = NewCtl(Of GroupBox)(Panel2, "Frame15", "選択授業", Nothing, 4, 114, 326, 104)
        _Label8_0 = NewCtl(Of Label)(Frame15, "_Label8_0", "選択授業の出力", 0, 8, 16, 310, 14)
        _OptSen_0 = NewCtl(Of RadioButton)(Frame15, "_OptSen_0", "授業名のみ", 0, 8, 32, 120, 20)
        _OptSen_1 = NewCtl(Of RadioButton)(Frame15, "_OptSen_1", "内容を詳しく", 1, 132, 32, 120, 20)
        ChkScls = NewCtl(Of CheckBox)(Frame15, "ChkScls", "1-1､1-2の複数のｸﾗｽを1-12と出力", Nothing, 8, 54, 310, 18)
        CheckSuchi = NewCtl(Of CheckBox)(Frame15, "CheckSuchi", "選択授業の内訳も出力する", Nothing, 8, 72, 310, 18)
        _Label8_1 = NewCtl(Of Label)(Frame15, "_Label8_1", "", 1, 8, 90, 310, 12)
        Frame10 = NewCtl(Of GroupBox)(Panel2, "Frame10", "選択授業の内容", Nothing, 4, 222, 326, 44)
        _Label8_2 = NewCtl(Of Label)(Frame10, "_Label8_2", "出力", 2, 8, 18, 40, 16)
        _OptsenM_0 = NewCtl(Of RadioButton)(Frame10, "_OptsenM_0", "すべて", 0, 50, 16, 90, 20)
        _OptsenM_1 = NewCtl(Of RadioButton)(Frame10, "_OptsenM_1", "該当分のみ", 1, 144, 16, 120, 20)
        CheckMoji = NewCtl(Of CheckBox)(Panel2, "CheckMoji", "項目の間に区切り文字を入れる", Nothing, 8, 272, 320, 18)
        _OptionMoji_0 = NewCtl(Of RadioButton)(Panel2, "_OptionMoji_0", "半角空白", 0, 24, 292, 90, 20)
        _OptionMoji_1 = NewCtl(Of RadioButton)(Panel2, "_OptionMoji_1", "全角空白", 1, 116, 292, 90, 20)
        _OptionMoji_2 = NewCtl(Of RadioButton)(Panel2, "_OptionMoji_2", "他", 2, 208, 292, 120, 20)
        ChkTate = NewCtl(Of CheckBox)(Panel2, "ChkTate", "縦型の一覧で出力する", Nothing, 8, 318, 320, 18)
        CheckPrnALL = NewCtl(Of CheckBox)(Panel2, "CheckPrnALL", "すべての項目を出力する", Nothing, 8, 338, 320, 18)
        ChkNaname = NewCtl(Of CheckBox)(Panel2, "ChkNaname", "先生禁制などの時限に※を出力する", Nothing, 8, 358, 320, 18)
        CheckDATE = NewCtl(Of CheckBox)(Panel2, "CheckDATE", "曜日欄に日付も出力する", Nothing, 8, 378, 230, 18)
        CommandDate = NewCtl(Of Button)(Panel2, "CommandDate", "日付設定", Nothing, 240, 376, 86, 22)
        Label1 = NewCtl(Of Label)(Panel2, "Label1", "形式を選んで「テキスト出力」で出力先と対象を選びます", Nothing, 8, 406, 320, 30)
        LineSControl1 = NewCtl(Of LineSControl)(Panel2, "LineSControl1", "", Nothing, 4, 268, 326, 2)
        LineSControl2 = NewCtl(Of LineSControl)(Panel2, "LineSControl2", "", Nothing, 4, 314, 326, 2)
        LineSControl3 = NewCtl(Of LineSControl)(Panel2, "LineSControl3", "", Nothing, 4, 402, 326, 2)

        Name = "fmdcPrnSettei1"
        Text = "テキスト出力の設定"
        ClientSize = New System.Drawing.Size(660, 562)
        StartPosition = FormStartPosition.Manual
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Makes a control of type T with the given name, text and Tag, at x, y with size w by h, inside
    ''' parent.
    ''' </summary>
    Private Function NewCtl(Of T As {Control, New})(ByVal parent As Control, ByVal ctlName As String, ByVal ctlText As String, ByVal ctlTag As Object, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As T
        Dim c As New T
        c.Name = ctlName
        c.Text = ctlText
        c.Tag = ctlTag
        c.SetBounds(x, y, w, h)
        parent.Controls.Add(c)
        Return c
    End Function
End Class
