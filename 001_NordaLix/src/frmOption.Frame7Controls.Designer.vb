Partial Friend Class frmOption
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナ生成コード "

    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
#End Region
End Class
