Partial Class frmOption
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "

    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Picture3_1 As System.Windows.Forms.Panel
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Picture3_0 As System.Windows.Forms.Panel
    Public WithEvents CheckNoTndm As System.Windows.Forms.CheckBox
    Public WithEvents CheckNIDOSEN As System.Windows.Forms.CheckBox
    Public WithEvents CheckNIDOJS As System.Windows.Forms.CheckBox
    Public WithEvents CheckABC As System.Windows.Forms.CheckBox
    Public WithEvents CommandABC As System.Windows.Forms.Button
    Public WithEvents CheckNIDO As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents CheckSMASK As System.Windows.Forms.CheckBox
    Public WithEvents CheckMASKT As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASKT As System.Windows.Forms.Button
    Public WithEvents CheckMASK As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASK As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents CheckCLREN As System.Windows.Forms.CheckBox
    Public WithEvents Text1JKN As System.Windows.Forms.TextBox
    Public WithEvents CheckRENBRK As System.Windows.Forms.CheckBox
    Public WithEvents CheckJIKAN As System.Windows.Forms.CheckBox
    Public WithEvents TextDAY As System.Windows.Forms.TextBox
    Public WithEvents CheckREN As System.Windows.Forms.CheckBox
    Public WithEvents TextRen As System.Windows.Forms.TextBox
    Public WithEvents CheckGOZEN As System.Windows.Forms.CheckBox
    Public WithEvents CheckNARABI As System.Windows.Forms.CheckBox
    Public WithEvents Check1JKin As System.Windows.Forms.CheckBox
    Public WithEvents Check1Jikan As System.Windows.Forms.CheckBox
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckNIDOBI As System.Windows.Forms.CheckBox
    Public WithEvents CheckObi As System.Windows.Forms.CheckBox
    Public WithEvents TextObi As System.Windows.Forms.TextBox
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents TextTRY As System.Windows.Forms.TextBox
    Public WithEvents CheckTryLIMIT As System.Windows.Forms.CheckBox
    Public WithEvents CheckOSIDASIRoom As System.Windows.Forms.CheckBox
    Public WithEvents CheckChoukou As System.Windows.Forms.CheckBox
    Public WithEvents CheckTEIAN As System.Windows.Forms.CheckBox
    Public WithEvents CheckOSIDASI As System.Windows.Forms.CheckBox
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
#End Region
End Class
