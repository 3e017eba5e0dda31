''' <summary>
''' Public module-level state shared by the popup code. For each of four categories (class, room,
''' lesson, teacher) it holds an index, a cut flag, and working records built with True, plus a
''' related flag.
''' </summary>
Module popupDEF1
	Public gcurPoint As Integer
	Public popCINDEX, cutCFLG As Integer
	Public popClass As New tblClass(True), popInClass As New tblIN(True), popInClass2 As New tblIN2(True), pC1416 As New tbl1416(True), pC1416FLG As Integer
	Public popRINDEX, cutRFLG As Integer
	Public popROOM As New tblClass(True), popInROOM As New tblIN(True), popInROOM2 As New tblIN2(True), pR1416 As New tbl1416(True), pR1416FLG As Integer
	Public popLINDEX, cutLFLG As Integer
	Public popLesson As New tblLesson(True), popInLesson As New tblIN(True), popInLesson2 As New tblIN2(True), pL1416 As New tbl1416(True), pL1416FLG As Integer
	Public popTINDEX, cutTFLG As Integer
	Public popTeach As New tblTeach(True), popInTeach As New tblIN(True), popInTeach2 As New tblIN2(True), pT1416 As New tbl1416(True), pT1416FLG As Integer
	Public popJINDEX, popJINDEXEND, cutJFLG As Integer
	Public popSAINDEX, popSAINDEXEND As Integer
	Public popSENNOA, cutSAFLG As Integer
	Public popSANAME As String
	''' <summary>
	''' The MultiJINDEX pair starts at zero, and every other numeric field defaults to zero.
	''' </summary>
	Public popSINDEX, popSINDEXEND As Integer, MultiJINDEXf As Integer = 0, MultiJINDEXt As Integer = 0
	Public popSENNO, cutSFLG As Integer
	Public popSJNAME As String
	Public popKINDEX, popKINDEXEND, cutKFLG As Integer
	Public popSENTAKUA As New tblGOUDO(True), popSENTAKU As New tblCRLT(True)
	Public PopJUGYOS() As tblJYUGYO
	Public popupKMODE As Integer
	''' <summary>
	''' Holds nine strings, indexes 0 through 8.
	''' </summary>
	Public scutKstr(8) As String
	Public popKNO As Integer
End Module
