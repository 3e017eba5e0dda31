' Constructing the form makes it an MDI child of fmdiNenkan and then shows that parent form.
Partial Friend Class MdiStartForm

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = My.Forms.fmdiNenkan
        My.Forms.fmdiNenkan.Show()
    End Sub

End Class
