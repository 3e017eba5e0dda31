Partial Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    Public WithEvents TextName As System.Windows.Forms.TextBox
    Public WithEvents _Command3_4 As System.Windows.Forms.Button
    Public WithEvents _Command3_3 As System.Windows.Forms.Button
    Public WithEvents _Command4_1 As System.Windows.Forms.Button
    Public WithEvents _Command4_0 As System.Windows.Forms.Button
    Public WithEvents _Command3_2 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents ComboN As System.Windows.Forms.ComboBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents comboT As System.Windows.Forms.ComboBox
    Public WithEvents comboR As System.Windows.Forms.ComboBox
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents comboC As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents _Label5_1 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
End Class
