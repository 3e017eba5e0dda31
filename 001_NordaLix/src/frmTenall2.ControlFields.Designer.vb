Partial Class frmTenall2
    Inherits System.Windows.Forms.Form

    Public WithEvents Pic3 As System.Windows.Forms.PictureBox
    Public WithEvents Pic2 As System.Windows.Forms.PictureBox
    Public WithEvents Pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Com1_0 As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_12 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
    Public WithEvents ChkDisp2 As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Option3_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_0 As System.Windows.Forms.RadioButton
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Slider1 As System.Windows.Forms.TrackBar
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
End Class
