' Sums, for each weekday column and period, the teachable hours and event hours over the
' calculation period, and draws them as a grid with day headers and totals. Load walks the Nenkan
' entries from JikanSu(1) to JikanSu(2) and fills the two count arrays. Resize then derives a font
' size from the picture box and repaints the grid, the day header and PicJ. Counts are kept in
' tenths and divided by 10 when shown. The Resize handler does nothing until the form is visible
' and iDays is set, so Shown calls OnResize again to run the first layout.
Option Strict Off
Option Explicit On
Friend Class frmJisuSum
	Inherits System.Windows.Forms.Form
	Private rNO As Integer
	''' <summary>
	''' Set in Resize from the picture size; fonSZW is fonSZ plus 1 and serves as the text inset and
	''' row step inside each cell.
	''' </summary>
	Private fonSZ As Single
	Private fonSZW As Single

	Private Lockflg As Short
	Private DwnFlg As Short
	Private JyuFLG As Short
	
	''' <summary>
	''' Grid cell sizes in pixels: pXX and pYY are the full pitch, while pX and pY are the filled
	''' part (96% and 92%), which leaves a gap between cells.
	''' </summary>
	Private pX, pY, pXX, pYY As Integer
	''' <summary>
	''' Indexed by (day column 0..14, period 0..16); each value is weighted tenths of an hour.
	''' </summary>
	Dim DDHHJCount(14, 16) As Short '通年用　時数カウント(授業可能)
	Dim DDHHGCount(14, 16) As Short '通年用　行事カウント

    ''' <summary>
    ''' Stays 0 until Load runs, and Resize exits on 0, so the drawing code never divides by it.
    ''' </summary>
    Private iDays As Short

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '定期変更欄
        MdiParent = fmdiNenkan
        fmdiNenkan.Show()


    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        ' 閉じるボタン
        Me.Close()

    End Sub


    Private Sub frmJisuSum_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call SetMousePtr(gintMOUSE_HOURGLASS)

        '表示日数２つの場合１４日　それ以外７日
        iDays = 7
        ' A gintDay above 7 means two weeks are shown, so the grid gets 14 columns.
        If gintDay > 7 Then iDays = 14

        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            Me.Width = 370 / GSngSysFntHRatio
            Me.Height = 400 / GSngSysFntHRatio
        End If

        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"

        'カウント配列の初期化
        Call System.Array.Clear(DDHHJCount, 0, DDHHJCount.Length)
        Call System.Array.Clear(DDHHGCount, 0, DDHHGCount.Length)

        '授業時数の計算
        Call subJikanSu()


        '授業可能時数算出　計画カレンダーより取得
        Dim ntyp, DDDHH, iGetsu, iTHour, hcnt As Short

        '時数計算
        For DDDHH = JikanSu(1) To JikanSu(2)

            '基本時間表(intJigen())を評価する必要がある
            ' ntype 学年区分
            ntyp = Nenkan(DDDHH).ntype
            ' Each matching slot adds ntyp tenths, so a weight of 10 counts one full hour and 5
            ' counts half. Values outside 1..10 get the full weight.
            If ntyp <= 0 Or ntyp > 10 Then
                ntyp = 10
            End If

            ' 曜日
            iGetsu = Nenkan(DDDHH).WeekdayIndex + 1
            ' Indexes above 14 go to column 0, which Picture1_Paint never draws or totals because
            ' its columns start at 1.
            If iGetsu > 14 Then iGetsu = 0

            '予備時間かつ、学進行事ない場合
            If Nenkan(DDDHH).intJigen(0) <> 9 Then
            ' Entries whose intJigen(0) is 9 add nothing; otherwise each period from 1 to gintHMAX
            ' is classified by its code.
            For iTHour = 1 To gintHMAX

                hcnt = iTHour
                    Select Case Nenkan(DDDHH).intJigen(iTHour)

                        Case 1
                            ' Code 1 counts only where the base timetable gintKihon has a positive
                            ' cell for that day and period.
                            If gintKihon.Cells(iGetsu, hcnt) > 0 Then '基本時間表に存在？
                                '授業可能項目数
                                DDHHJCount(iGetsu, hcnt) = DDHHJCount(iGetsu, hcnt) + 1 * ntyp
                            End If

                        ' Codes 2 and 3 count as event hours without checking the base timetable;
                        ' codes 8, 9 and any others change nothing.
                        Case 2, 3
                            '行事時数
                            DDHHGCount(iGetsu, hcnt) = DDHHGCount(iGetsu, hcnt) + 1 * ntyp

                        Case 8
                            hcnt = hcnt

                        Case 9
                            hcnt = hcnt
                    End Select
                Next iTHour
            End If

        Next DDDHH

        ' While Load runs the form is usually not yet visible, so the Resize handler may exit at
        ' once here; Shown repeats this call.
        Me.OnResize(eventArgs)


        '上段時間
        Call PictJ_Paint(PicJ)
        Call PictY_Paint2(PicY)

        Call SetMousePtr(gintMOUSE_DEFAULT)

    End Sub

    Private Sub frmJisuSum_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Or Not Me.Visible Or iDays = 0 Then Exit Sub
        If Me.Width < 200 / GSngSysFntHRatio Then
            Me.Width = 200 / GSngSysFntHRatio
        End If

        '文字サイズ算出
        fonSZ = (15 * Picture1.Width / 20) / 3.2 / iDays
        '１小モジの高さ
        If fonSZ > (15 * Picture1.Height - 40) / 20 / 2 / gintHour Then fonSZ = (15 * Picture1.Height - 40) / 20 / 2 / gintHour
        ' fonSZ is the smaller of a width-based size and a height-based size that fits two text
        ' lines per period. For example, a width of 400 with 7 days gives 0.75*400/3.2/7 ≈ 13.4.
        fonSZW = fonSZ + 1
        '作表

        Call Picture1_Paint()

        Call PictJ_Paint(PicJ)
        Call PictY_Paint2(PicY)

    End Sub


    ''' <summary>
    ''' Draws the day labels above the grid, one centred label per column.
    ''' </summary>
    Private Sub PictY_Paint2(ByRef Pict As System.Windows.Forms.PictureBox)

        Dim ix As Integer
        Dim iX1, iPos1, iPos2, jx As Single

        '初期化
        Call ResetPictureBoxImage(Pict)

        '時間枠内の表示
        Dim Grap As System.Drawing.Graphics

        Grap = System.Drawing.Graphics.FromImage(Pict.Image)

        If iDays <= 14 And iDays > 0 Then
            '文字サイズ算出（１小モジの幅）
            jx = Pict.Width / iDays
            iX1 = jx
            '１小モジの高さ
            If jx > Pict.Height / 1.333F Then
                jx = Pict.Height / 1.333F
            End If

            Pict.Font = CFontSize(Pict.Font, jx, True)

            iPos2 = 0
            If gintObiflg > 0 Then
                If gintHour * iDays > 99 Then
                    Pict.Font = CFontSize(Pict.Font, jx * 0.6, True)
                    iPos2 = 0
                End If
            End If
            For ix = 1 To iDays
                ' Centres the label in its column: with a 50-pixel column and a 30-pixel font,
                ' column 2 starts at 50+10=60.
                iPos1 = iX1 * (ix - 1) + (iX1 - jx) * 0.5
                If gintObiflg <= 0 Then
                    ' Labels that begin with a weekday kanji show only that character; any other
                    ' label shows its first three characters.
                    Select Case Microsoft.VisualBasic.Left(gstrDay(ix), 1)
                        Case "月", "火", "水", "木", "金", "土", "日"
                            PSTRMaker(iPos1, iPos2, Pict.Font, Pict.ForeColor, Grap, Microsoft.VisualBasic.Left(gstrDay(ix), 1))
                        Case Else
                            PSTRMaker(iPos1, iPos2, Pict.Font, Pict.ForeColor, Grap, Microsoft.VisualBasic.Left(gstrDay(ix), 3))
                    End Select
                End If

            Next ix
        End If
        Grap.Dispose()
    End Sub

    Public Sub Picture1_Paint()
        Dim iX1, iY1 As Single

        ' The Single results are rounded when stored in the Integer fields.
        pX = Picture1.Width / iDays * 0.96
        pXX = Picture1.Width / iDays
        pY = Picture1.Height / gintHour * 0.92
        pYY = Picture1.Height / gintHour


        ' A new bitmap is created on every repaint, so the old drawing is discarded and the size
        ' follows the current box.
        Picture1.Image = New Bitmap(Picture1.Width, Picture1.Height)

        Picture1.Font = CFontSize(Picture1.Font, fonSZ, True)

        LGoukei.Text = ""

        Dim ix, jigen As Short
        Dim iPos1, iPos2 As Integer

        Dim iE As Short

        Dim T_T1cnt, T_T2cnt As Short


        T_T1cnt = 0
        T_T2cnt = 0

        iE = iDays '週５日制なら5

        '授業可能時数集計
        '   DDHHJCount ( , ) Shor  授業可能項目数
        '   DDHHGCount ( , ) Shor  行事時数

        For ix = 1 To iE

            iPos1 = pXX * (ix - 1)

            For jigen = 1 To gintHour

                iPos2 = pYY * (jigen - 1)

                RFLMaker(Picture1, iPos1, iPos2, iPos1 + pX, iPos2 + pY, RGB(204, 204, 255), Picture1.Image)

                iX1 = pXX * (ix - 1) + fonSZW
                iY1 = pYY * (jigen - 1)

                If DDHHJCount(ix, jigen) > 0 Then
                    ' The teachable count goes on the top line of the cell; for example, 25 tenths
                    ' is shown as 2.5.
                    StrMaker((Picture1), iX1, iY1, Format(DDHHJCount(ix, jigen) / 10, "###0.0"), Picture1.Image)
                    T_T1cnt = T_T1cnt + DDHHJCount(ix, jigen)

                End If


                iX1 = pXX * (ix - 1) + fonSZW
                ' The event count goes one text line lower, offset by fonSZW*1.1.
                iY1 = pYY * (jigen - 1) + fonSZW * 1.1

                If DDHHGCount(ix, jigen) > 0 Then
                    StrMaker(Picture1, iX1, iY1, Format(DDHHGCount(ix, jigen) / 10, "###0.0"), Picture1.Image)
                    T_T2cnt = T_T2cnt + DDHHGCount(ix, jigen)

                End If
            Next jigen
        Next ix

        ImgMaker(Picture1, Picture1.Width, Picture1.Height, Picture1.Image)
        System.GC.Collect()

        ' Right(…, 6) right-aligns each total in six characters; for example, 1234 tenths becomes
        ' " 123.4".
        LGoukei.Text = "合計時間数     授業可能" & Microsoft.VisualBasic.Right("     " & Format(T_T1cnt / 10, "###0.0"), 6) & "時間　　　行事" & Microsoft.VisualBasic.Right("     " & Format(T_T2cnt / 10, "###0.0"), 6) & "時間"
    End Sub

    Private Sub frmJisuSum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs the first layout and paint now that the form is visible, because the Resize handler
        ' skipped them while it was hidden.
        Me.OnResize(e)
    End Sub
End Class
