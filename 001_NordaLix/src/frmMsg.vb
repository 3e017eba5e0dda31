' Shows a wait window inside the MDI parent with a progress meter, an animated picture and a
' countdown, and lets the user abort through the shared flag gintCHUDAN. That flag goes to 1 on a
' button click, on Escape while gintDAME is 1, when the countdown hits zero, and on closing.
' Timer1 redraws the meter, Timer3 steps the animation frames, and Timer2 or Timer4 count
' gintLIMIT down and close the form at zero. Load sets gintDAME to 1; FormClosing clears it and
' re-enables the parent's main menu.
Option Strict Off
Option Explicit On
Friend Class frmMsg
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Redraw thread for Timer1. A new one starts only when none exists or the last has stopped, so
	''' Timer1 never runs two at once.
	''' </summary>
	Private jr As System.Threading.Thread
	
	Private Sub comCHUDAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCHUDAN.Click
		
		gintCHUDAN = 1

	End Sub
	
	Private Sub comCHUDAN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles comCHUDAN.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Escape aborts only while gintDAME is 1, which is set in Load and cleared in FormClosing.
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		' Any key on the button sets gintLIMIT to 0, so the next Timer2 or Timer4 tick, if either
		' runs, drives it below zero and closes the form.
		gintLIMIT = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		
	End Sub
	
	Private Sub frmMsg_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then
			gintCHUDAN = 1
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub
	
	Private Sub frmMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		gintDAME = 1
		gintCHUDAN = 0
		
		' T1sub draws into this bitmap and does nothing while it is Nothing.
		picBox.Image = New Bitmap(picBox.Width, picBox.Height)
		
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Top = 0
		Me.Left = 0
		
		Call Pict1PictC()
		
		sintNum = 0
		Timer3.Enabled = True
		
		Pict1.Enabled = False
		
	End Sub
	
	Private Sub frmMsg_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		gintCHUDAN = 1
		gintDAME = 0
		Timer3.Enabled = False
		' Hands control back to the parent's menu once this window goes away.
		mdi2019.MainMenu1.Enabled = True
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' With more than 11 cores the redraw runs on a worker thread that marshals back to the UI
        ' thread with BeginInvoke. Otherwise it runs directly on the timer's thread.
        If gintCores > 11 Then
			If jr Is Nothing Then
                jr = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf T1INV))
                jr.Start()
			
			ElseIf jr.ThreadState = Threading.ThreadState.Stopped Then
                jr = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf T1INV))
                jr.Start()
			End If
		Else
			T1sub()
		End If
	End Sub
	
	Private Sub T1INV()
		If Me.InvokeRequired Then
            Me.BeginInvoke(New INV2(AddressOf T1sub))
		Else
			T1sub()
		End If
	End Sub
	
	Private Delegate Sub INV2()

	''' <summary>
	''' Draws the progress meter in picBox: the filled share is the part of the gintKOMA pieces
	''' already placed, and the text gives the pieces still left (gintNOKORI).
	''' </summary>
	Private Sub T1sub()
		If picBox.Image Is Nothing Then Exit Sub
		Dim g As Graphics = Graphics.FromImage(picBox.Image)
		g.Clear(picBox.BackColor)
		' The check on gintKOMA avoids dividing by zero. Example: width 200, gintKOMA 40,
		' gintNOKORI 10 gives 200 * (1 - 0.25) = 150 pixels filled.
		If gintKOMA > 0 Then PRFLMaker(g, 0, 0, picBox.Width * (1.0# - gintNOKORI / gintKOMA), picBox.Height, QBColor(2))
		PSTRMaker(2, 2, picBox.Font, Color.Black, g, "残り " & Str(gintNOKORI) & " 駒")
		g.Dispose()
		picBox.Refresh()
	End Sub
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		
		' Each tick takes one from gintLIMIT and shows the rest. At zero or below it stops the
		' timer, sets the abort flag and closes the form.
		gintLIMIT = gintLIMIT - 1
		Label1.Text = "残り時間 " & Str(gintLIMIT) & " 秒"
		If gintLIMIT <= 0 Then
			Timer2.Enabled = False
			gintCHUDAN = 1
			'タイマー使ってるので、Showだとだめ。
			Me.Close()
			
			Exit Sub
		End If
		
	End Sub
	
	Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
		Call T3Sub()
	End Sub
	
	Private Sub Pict1PictC()
		
		' gflgDO picks which frame set is shown.
		If gflgDO = 0 Then
			Pict1.Image = SinG(sintNum)
			Pict1.Invalidate()
		Else
			Pict1.Image = SinK(sintNum)
			Pict1.Invalidate()
		End If
	End Sub

    Private Delegate Sub INVPict1()

	''' <summary>
	''' Steps the waiting picture to the next of the frames in SinG/SinK.
	''' </summary>
	Private Sub T3Sub()
		' Wraps over SinG's length, so with 8 frames index 7 goes back to 0. SinK is read with the
		' same index, so it needs at least as many frames.
		sintNum = (sintNum + 1) Mod SinG.Length
		If Me.InvokeRequired Then
			Me.BeginInvoke(New INVPict1(AddressOf Pict1PictC))
		Else
			Call Pict1PictC()
		End If
	End Sub
	
	Private Sub Timer4_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer4.Tick
		
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		gintLIMIT = gintLIMIT - 1
		Label1.Text = "残り時間 " & Str(gintLIMIT) & " 秒"
		
		If gintLIMIT <= 0 Then
			Timer2.Enabled = False
			gintCHUDAN = 1
			Me.Visible = False
			'タイマー使ってるので、Showだとだめ。
			Me.Close()
		End If
		
	End Sub
	
	Private Sub frmMsg_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
		
		' Keeps the child from being maximized inside the MDI parent.
		If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
			Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		End If
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		InitializeComponent()
		' Makes the form an MDI child of mdi2019 and shows that parent.
		Me.MdiParent = mdi2019
		mdi2019.Show()
	End Sub
End Class
