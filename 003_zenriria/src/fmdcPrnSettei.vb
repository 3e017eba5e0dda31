' Implements a print-settings form shown as an MDI child of fmdiNenkan. It loads saved printer,
' font and margin values from global variables into its combos and labels, then copies the user's
' later choices back into those globals. The font and printer buttons open shared dialogs that
' belong to other forms, and the OK buttons persist the settings through subSetPrinterReg. The
' sfin flag keeps combo events raised during Load from overwriting the globals before the user
' changes anything.
Option Strict Off
Option Explicit On
Friend Class fmdcPrnSettei
    Inherits System.Windows.Forms.Form
    Dim closetype As Short              'OKやキャンセルを判別するコード
    ''' <summary>
    ''' Each of these keeps the combo index as of the user's last change and is written only after
    ''' Load has set sfin.
    ''' </summary>
    Dim indexCmbSet1 As Short           'cmbPrnSet1のindexを保持する(OK時に取得)
    Dim indexCmbSet2 As Short
    Dim indexCmbSet3 As Short           'cmbPrnSet3のindexを保持する(OK時に取得)
    'cmbInizi:処理開始済みのフラグ。これをしないと、フォームロード時にcmbの初期設定を行うと、そこでテキストチェンジが起きるので、後の処理?がおかしくなってしまう
    Dim sfin As Boolean = False

    ''' <summary>
    ''' The parent is assigned and shown here, in the constructor, so the form always opens inside
    ''' fmdiNenkan.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.fmdiNenkan
        My.Forms.fmdiNenkan.Show()
    End Sub

    Private Sub CmbPrnSet1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet1.SelectedIndexChanged
        ' Assigning SelectedItem in Load raises this event, and the guard stops it from writing
        ' back the values that were just loaded.
        If sfin = False Then Exit Sub
        indexCmbSet1 = cmbPrnSet1.SelectedIndex
        ' Under Option Strict Off the selected item is converted to the global's type at run time,
        ' so a non-numeric item would raise an error here.
        gintRPriterTateyo = cmbPrnSet1.SelectedItem 'コンボボックスの値格納
    End Sub
    Private Sub CmbPrnSet3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrnSet3.SelectedIndexChanged
        If sfin = False Then Exit Sub
        indexCmbSet3 = cmbPrnSet3.SelectedIndex
        gintRPriterYokoyo = cmbPrnSet3.SelectedItem 'コンボボックスの値格納
    End Sub

    Private Sub ComPrnSetFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetFont.Click
        ' The font dialog is shared with MdiStartForm, so these flags also stay set for any other
        ' caller of that dialog.
        MdiStartForm.cdlgMdiFont.ShowEffects = True
        MdiStartForm.cdlgMdiFont.FontMustExist = True
        On Error GoTo ErrProc
        ' The dialog result is not checked, so the steps below run after Cancel as well and copy
        ' whatever font the dialog already holds.
        MdiStartForm.cdlgMdiFont.ShowDialog()
        '選択したフォントをプリンタダイアログへセットする
        fmdiNenkan.PrintDialog1.PrinterSettings.MaximumPage = MdiStartForm.cdlgMdiFont.MaxSize
        fmdiNenkan.PrintDialog1.PrinterSettings.MinimumPage = MdiStartForm.cdlgMdiFont.MinSize


        PRNfont = MdiStartForm.cdlgMdiFont.Font

        _lblFontSET_0.Text = MdiStartForm.cdlgMdiFont.Font.Name
        ' CInt rounds half to even, so the label shows 10 for 10.5 pt and 12 for 11.5 pt, while
        ' gintRFontSize below is given the unrounded size.
        _lblFontSET_3.Text = CStr(CInt(MdiStartForm.cdlgMdiFont.Font.Size))
        gstrRFontName = MdiStartForm.cdlgMdiFont.Font.Name
        gintRFontSize = MdiStartForm.cdlgMdiFont.Font.Size
        gstrRFontBold = MdiStartForm.cdlgMdiFont.Font.Bold
        gstrRFontItalic = MdiStartForm.cdlgMdiFont.Font.Italic
        gstrRFontStrike = MdiStartForm.cdlgMdiFont.Font.Strikeout
        gstrRFontLine = MdiStartForm.cdlgMdiFont.Font.Underline

' An error in any step above jumps here and skips the rest without a message, leaving some globals
' updated and others not.
ErrProc:
        On Error GoTo 0
    End Sub
    Private Sub ComPrnSetOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPrnSetOK_3.Click, _comPrnSetOK_2.Click, _comPrnSetOK_1.Click, _comPrnSetOK_0.Click
        ' All four buttons share this handler, and their Tag values 0 to 3 select the action; a
        ' Tag that cannot convert to Short raises an error.
        Select Case CShort(eventSender.Tag)
            ' Cases 0 and 2 do the same work: they read both combos again, open the margin form,
            ' save the settings and close.
            Case 0
                'OKの場合の処理
                '最後に取得する場合はこれでＯＫ①-1
                gintRPriterTateyo = cmbPrnSet1.SelectedItem 'コンボボックスの値格納
                gintRPriterYokoyo = cmbPrnSet3.SelectedItem 'コンボボックスの値格納
                'フォント指定を行う
                PrintTargetSelectForm.Show()         '上, 左余白のフォームを表示
                ' The save runs after the combos are read, so it stores the values on screen even
                ' if the change events were skipped.
                Call subSetPrinterReg() '設定値を保存

                Me.Close()
            Case 1
                'キャンセルの場合の処理

                Me.Close()
            Case 2
                'OKの場合の処理
                '最後に取得する場合はこれでＯＫ①-2
                gintRPriterTateyo = cmbPrnSet1.SelectedItem 'コンボボックスの値格納
                gintRPriterYokoyo = cmbPrnSet3.SelectedItem 'コンボボックスの値格納
                'フォント指定を行う
                PrintTargetSelectForm.Show()         '上, 左余白のフォームを表示
                Call subSetPrinterReg() '設定値を保存

                Me.Close()
            Case 3
                ' Tag 3 only opens the help page and leaves this form open.
                Call subHELPOpen(Me, "html/2007531s.htm")
        End Select
        ' Pending window messages are handled here so the forms shown or closed above are
        ' repainted.
        Application.DoEvents()
    End Sub
    Private Sub ComPrnSetPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrnSetPrinter.Click
        fmdiNenkan.PrintDialog1.PrinterSettings.Collate = True
        fmdiNenkan.PrintDialog1.ShowHelp = True
        On Error GoTo ErrPrinter
        ' When the platform value is 4 or less, no dialog appears, and the current PrintDialog1
        ' settings are read and saved unchanged.
        If PrinterSetNT.GetWinPlatform > 4 Then    ' Win98対応
            'ダイアログを表示し、ユーザーにプリンター設定をさせる。
            fmdiNenkan.PrintDialog1.ShowDialog()
        End If
        '選択されたプリンタの設定を取得する
        gstrRDevName = fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName
        ' RawKind keeps the numeric paper source and size codes, including any driver-specific
        ' codes that have no PaperKind name.
        gintRPaperBin = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSource.RawKind
        gintRPaperSize = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.RawKind
        ' Landscape is a Boolean, so gintROrientation is given its numeric conversion, which is -1
        ' for landscape and 0 for portrait in VB.
        gintROrientation = fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape

        ' SAVEREG runs before the labels are updated, so the values are saved even if a later
        ' label step fails.
        Call SAVEREG()
        '設定した内容を画面に反映する
        _lblFontSET_1.Text = fmdiNenkan.PrintDialog1.PrinterSettings.PrinterName
        _lblFontSET_2.Text = YoshiName(fmdiNenkan.PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.Kind)
        Exit Sub
' Any error shows its message and exits, leaving the labels as they were and skipping whatever steps
' had not yet run.
ErrPrinter:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        On Error Resume Next
        Exit Sub
        On Error GoTo 0
    End Sub
    Private Sub FmdcPrnSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The design size is divided by the system font ratio; for example, a ratio of 1.25 gives
        ' 468/1.25 = 374.4, shown as 374, and 281/1.25 = 224.8, shown as 225.
        Me.Size = New System.Drawing.Size(CInt(468 / GSngSysFntHRatio), CInt(281 / GSngSysFntHRatio))

        '枠無し状態のフォームを左上に配置する
        Me.Top = 0
        Me.Left = 0

        'cmbPrnSet1,cmbPrnSet3の初期設定を行う
        cmbPrnSet1.SelectedItem = CStr(gintRPriterTateyo)                   'cmbPrnSet1の初期値を設定
        ' The globals are turned into strings so that they match the combo items, which are
        ' compared as strings.
        cmbPrnSet3.SelectedItem = CStr(gintRPriterYokoyo)                   'cmbPrnSet3の初期値を設定

        _lblFontSET_0.Text = gstrRFontName                                  '初期フォント名を表示
        _lblFontSET_3.Text = CStr(gintRFontSize)                            '初期フォントサイズを表示

        ' Each saved flag adds its style bit, or Regular (0) when false, so for bold and italic
        ' only, the result is Bold Or Italic.
        MdiStartForm.cdlgMdiFont.Font = New System.Drawing.Font(Trim(gstrRFontName), gintRFontSize, CType((IIf(gstrRFontBold, FontStyle.Bold, FontStyle.Regular) _
                                    Or IIf(gstrRFontItalic, FontStyle.Italic, FontStyle.Regular) _
                                    Or IIf(gstrRFontStrike, FontStyle.Strikeout, FontStyle.Regular) _
                                    Or IIf(gstrRFontLine, FontStyle.Underline, FontStyle.Regular)), System.Drawing.FontStyle)
                                    )
        '------------------------------------------------------------------------------
        'プリンタ設定値の初期値を表示する
        '------------------------------------------------------------------------------

        _lblFontSET_1.Text = PrnDoc.PrinterSettings.PrinterName.ToString '現在のプリンタ名を表示する。
        ' The printer and paper shown at load come from PrnDoc, whereas the printer button reads
        ' PrintDialog1.
        _lblFontSET_2.Text = YoshiName(PrnDoc.DefaultPageSettings.PaperSize.Kind) '現在の用紙サイズを表示する。
        ' sfin is set only at the very end, so only selection changes the user makes after Load
        ' are written to the globals.
        sfin = True

    End Sub
    ''' <summary>
    ''' Converts a paper kind code into a Japanese display name for the paper label, and any code
    ''' not listed gets the user-defined size text.
    ''' </summary>
    Private Function YoshiName(ByRef psize As Short) As String
        'paperSizeNameはenmPrinterSettings.PaperSizeを直接指定してprintDocumentの設定を行った際に、
        'オブジェクト参照に使われる。

        '※「ユーザー指定」だけでは使われないかも・・

        Select Case psize
            Case Printing.PaperKind.Letter
                Return "レター、8 1/2 x 11 インチ"
            Case Printing.PaperKind.LetterSmall
                Return "レター スモール、8 1/2 x 11 インチ"
            Case Printing.PaperKind.Tabloid
                Return "タブロイド、11 x 17 インチ"
            Case Printing.PaperKind.Ledger
                Return "レジャー、17 x 11 インチ"
            Case Printing.PaperKind.Legal
                Return "リーガル、8 1/2 x 14 インチ"
            Case Printing.PaperKind.Statement
                Return "ステートメント、5 1/2 x 8 1/2 インチ"
            Case Printing.PaperKind.Executive
                Return "エグゼクティブ、7 1/2 x 10 1/2 インチ"
            Case Printing.PaperKind.A3
                Return "A3、297 x 420 mm"
            Case Printing.PaperKind.A4
                Return "A4、210 x 297 mm"
            Case Printing.PaperKind.A4Small
                Return "A4 Small、210 x 297 mm"
            Case Printing.PaperKind.A5
                Return "A5、148 x 210 mm"
            Case Printing.PaperKind.B4
                Return "B4、250 x 354 mm"
            Case Printing.PaperKind.B5
                Return "B5、182 x 257 mm"
            Case Printing.PaperKind.Folio
                Return "フォリオ、8 1/2 x 13 インチ"
            Case Printing.PaperKind.Quarto
                Return "クォート、215 x 275 mm"
            Case Printing.PaperKind.Standard10x14
                Return "10 x 14 インチ"
            Case Printing.PaperKind.Standard11x17
                Return "11 x 17 インチ"
            Case Printing.PaperKind.Note
                Return "ノート、8 1/2 x 11 インチ"
            Case Printing.PaperKind.Number9Envelope
                Return "封筒 #9、3 7/8 x 8 7/8 インチ"
            Case Printing.PaperKind.Number10Envelope
                Return "封筒 #10、4 1/8 x 9 1/2 インチ"
            Case Printing.PaperKind.Number11Envelope
                Return "封筒 #11、4 1/2 x 10 3/8 インチ"
            Case Printing.PaperKind.Number12Envelope
                Return "封筒 #12、4 1/2 x 11 インチ"
            Case Printing.PaperKind.Number14Envelope
                Return "封筒 #14、5 x 11 1/2 インチ"
            Case Printing.PaperKind.CSheet
                Return "C サイズ シート"
            Case Printing.PaperKind.DSheet
                Return "D サイズ シート"
            Case Printing.PaperKind.ESheet
                Return "E サイズ シート"
            Case Printing.PaperKind.DLEnvelope
                Return "封筒 DL、110 x 220 mm"
            Case Printing.PaperKind.C3Envelope
                Return "封筒 C3、324 x 458 mm"
            Case Printing.PaperKind.C4Envelope
                Return "封筒 C4、229 x 324 mm"
            Case Printing.PaperKind.C5Envelope
                Return "封筒 C5、162 x 229 mm"
            Case Printing.PaperKind.C6Envelope
                Return "封筒 C6、114 x 162 mm"
            Case Printing.PaperKind.C65Envelope
                Return "封筒 C65、114 x 229 mm"
            Case Printing.PaperKind.B4Envelope
                Return "封筒 B4、250 x 353 mm"
            Case Printing.PaperKind.B5Envelope
                Return "封筒 B5、176 x 250 mm"
            Case Printing.PaperKind.B6Envelope
                Return "封筒 B6、176 x 125 mm"
            Case Printing.PaperKind.ItalyEnvelope
                Return "封筒、110 x 230 mm"
            Case Printing.PaperKind.MonarchEnvelope
                Return "封筒 Monarch、3 7/8 x 7 1/2 インチ"
            Case Printing.PaperKind.PersonalEnvelope
                Return "封筒、3 5/8 x 6 1/2 インチ"
            Case Printing.PaperKind.USStandardFanfold
                Return "U.S. スタンダード ファンフォールド、14 7/8 x 11 インチ"
            Case Printing.PaperKind.GermanStandardFanfold
                Return "ドイツ スタンダード ファンフォールド、8 1/2 x 12 インチ"
            Case Printing.PaperKind.GermanLegalFanfold
                Return "ドイツ リーガル ファンフォールド、8 1/2 x 13 インチ"
            Case Printing.PaperKind.Custom
                Return "ユーザー定義のサイズ"
                'PrinterSetNT.PaperKindにある「はがき」「第二種郵便はがき」が表示されない
                'VB6では読めたのだが...半角文字にすれば読めるが・・・
            Case 43
                Return "はがき　100×148mm"
            Case 263
                Return "Commercial (10 4.125×9.5ｲﾝﾁ)"
            Case 260
                Return "Government Legal 8.5×13.0ｲﾝﾁ"
            Case 261
                Return "Government Letter 8.0×10.5ｲﾝﾁ"
            Case 262
                Return "F4　(210×330mm)"
            ' This case has no statement, so code 42 leaves the Select and reaches the final
            ' Return, giving the same text as Case Else.
            Case 42 '第二種郵便はがき

            Case Else
                Return "ユーザー定義のサイズ"
        End Select
        ' Only the empty Case 42 reaches this line, because every other branch returns inside the
        ' Select.
        Return "ユーザー定義のサイズ"
    End Function
End Class
