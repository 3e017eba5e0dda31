Partial Friend Class frmJID
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _txtJ_3 As System.Windows.Forms.Label
	Public WithEvents Fjt As System.Windows.Forms.GroupBox
	Public WithEvents FrameJ As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_9 As System.Windows.Forms.RadioButton
	Public WithEvents TextS As System.Windows.Forms.TextBox
	Public WithEvents _chkS_5 As System.Windows.Forms.CheckBox
	Public WithEvents _txtS_5 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _TextLetter_2 As System.Windows.Forms.TextBox
	Public WithEvents _TextLetter_5 As System.Windows.Forms.TextBox
	Public WithEvents _TextLetter_4 As System.Windows.Forms.TextBox
	Public WithEvents _Optss_4 As System.Windows.Forms.RadioButton
	Public WithEvents _TextLetter_1 As System.Windows.Forms.TextBox
	Public WithEvents _TextLetter_0 As System.Windows.Forms.TextBox
	Public WithEvents _Optss_0 As System.Windows.Forms.RadioButton
	Public WithEvents _TextLetter_3 As System.Windows.Forms.TextBox
	Public WithEvents _Optss_3 As System.Windows.Forms.RadioButton
	Public WithEvents _chkS_4 As System.Windows.Forms.CheckBox
	Public WithEvents _Optss_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Optss_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Optss_5 As System.Windows.Forms.RadioButton
	Public WithEvents _Label7_2 As System.Windows.Forms.Label
	Public WithEvents _Label7_1 As System.Windows.Forms.Label
	Public WithEvents _Label7_0 As System.Windows.Forms.Label
	Public WithEvents _txtS_4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Optst_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Optst_12 As System.Windows.Forms.RadioButton
	Public WithEvents _chkS_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Optst_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Optst_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Optst_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Optst_6 As System.Windows.Forms.RadioButton
	Public WithEvents _Optst_7 As System.Windows.Forms.RadioButton
	Public WithEvents _txtS_3 As System.Windows.Forms.Label
	Public WithEvents Fst As System.Windows.Forms.GroupBox
	Public WithEvents _Optsl_13 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsl_7 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsl_6 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsl_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsl_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Optsl_2 As System.Windows.Forms.RadioButton
	Public WithEvents _chkS_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Optsl_12 As System.Windows.Forms.RadioButton
	Public WithEvents _txtS_2 As System.Windows.Forms.Label
	Public WithEvents Fsl As System.Windows.Forms.GroupBox
#End Region
End Class
