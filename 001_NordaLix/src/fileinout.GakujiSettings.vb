' Reads the gakuji.ini settings file from the application folder into global paths for the class,
' room, lesson, teach and JKantan files and the timetable output file, then rewrites the ini file
' in a uniform form. fstrCRcut is a separate helper that strips line breaks from a string and can
' pad it to a width. subGakujjiniGet clears these globals first. Any setting that is absent, or
' that names a file not found, is left empty, except the output file, which keeps its default
' name. The working directory is saved on entry and restored after the rewrite and in the error
' block.
Option Strict Off
Option Explicit On

Imports 定義

Partial Module fileinout
    '/////////////////////////////////////////////////////////
    ' 時間割データ出力
    '/////////////////////////////////////////////////////////

    '学事システム設定

    '文字列中の改行文字を除く
    Function fstrCRcut(ByRef strIN As String, Optional ByVal size As Integer = 0) As String

        ' An empty input returns "" even when size is given, so ("", 5) gives "" and not five
        ' spaces.
        If strIN = "" Then
            fstrCRcut = ""
            Exit Function
        End If

        strIN = strIN.Replace(vbLf, "").Replace(vbCr, "")

        ' A nonzero size pads on the right, and PadRight never shortens, so "ab" & vbCrLf with
        ' size 5 becomes "ab   ". A longer string comes back whole.
        If size Then
            strIN = strIN.PadRight(size)
        End If

        fstrCRcut = strIN

    End Function


    Public Sub subGakujjiniGet()

        Dim Wd As String
        Wd = CurDir()

        ' A failure before the read loop, such as FileOpen, falls through ERROR_PROC into
        ' ERROR_END without a message.
        On Error GoTo ERROR_PROC

        gstrClassFile = "" '科目マスタファイル
        gstrRoomFile = "" 'クラスマスタファイル
        gstrLessonFile = "" '講師マスタファイル
        gstrTeachFile = "" '授業マスタファイル
        gstrJKantanFile = "" 'JKantanデータ
        gintGakujiFFLG = 0
        ' This default survives unless a GOUT line names a file that exists.
        gstrGoutFile = "時間割data.txt" '時間割データ出力ファイル

        Dim FileName As String
        FileName = gstrAplPath & "gakuji.ini"

        Dim FFJ As Integer '初期設定ファイル
        FFJ = FreeFile()

        ' With no ini file, the sub returns with the globals cleared, and nothing is written.
        If FileIO.FileSystem.FileExists(FileName) = True Then
            FileOpen(FFJ, FileName, OpenMode.Input)
        Else
            Exit Sub
        End If

        Dim aa As String
        Dim arr As Object

        ' From here on, any failure is reported to the user as a broken settings file.
        On Error GoTo ERROR_INPUT

        While EOF(FFJ) = False  'ファイルの終わりでない時繰り返し

            Dim strW As String
            strW = LineInput(FFJ)
            If strW = "" Then
                GoTo ERROR_NEXT
            End If

            '無効行チェック
            aa = strW
            ' Join's default separator turns tabs and straight or curly quotes into spaces.
            ' `CLASS="a.txt"` becomes `CLASS= a.txt`, and the later Trim on the value removes the
            ' space.
            arr = Split(aa, vbTab)
            aa = Trim(Join(arr))
            arr = Split(aa, """")
            aa = Trim(Join(arr))
            arr = Split(aa, ChrW(&H201D))
            aa = Trim(Join(arr))
            arr = Split(aa, ChrW(&H201C))
            aa = Trim(Join(arr))

            ' Only lines with exactly one "=" are handled. "a=b=c" gives UBound 2 and a line
            ' without "=" gives 0, so both are ignored.
            arr = Split(aa, "=", 9, CompareMethod.Text)
            Select Case UBound(arr)
                Case 1
                    ' The key is matched only against the listed spellings, so "cLASS" is ignored.
                    Select Case Trim(arr(0))
                        Case "class", "Class", "CLASS"
                            ' The path is tried as written, then relative to gstrAplPath. If
                            ' neither exists, the earlier value stays. A later line with the same
                            ' key overrides an earlier one.
                            If FileExists(Trim(arr(1))) = True Then
                                gstrClassFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrClassFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                        Case "room", "Room", "ROOM"
                            If FileExists(Trim(arr(1))) = True Then
                                gstrRoomFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrRoomFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                        Case "lesson", "Lesson", "LESSON"
                            If FileExists(Trim(arr(1))) = True Then
                                gstrLessonFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrLessonFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                        Case "teach", "Teach", "TEACH"
                            If FileExists(Trim(arr(1))) = True Then
                                gstrTeachFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrTeachFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                        Case "jkantan", "Jkantan", "JKantan", "JKANTAN"
                            If FileExists(Trim(arr(1))) = True Then
                                gstrJKantanFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrJKantanFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                        ' Any INIT value, including an untrimmed one, sets the flag to 1.
                        Case "init", "Init", "INIT"
                            If arr(1) = "auto" Or arr(1) = "Auto" Or arr(1) = "AUTO" Then
                                gintGakujiFFLG = 1
                            Else
                                gintGakujiFFLG = 1
                            End If
                        Case "gout", "Gout", "GOut", "GOUT"
                            If FileExists(Trim(arr(1))) = True Then
                                gstrGoutFile = Trim(arr(1))
                            Else
                                If FileExists(gstrAplPath & Trim(arr(1))) = True Then
                                    gstrGoutFile = gstrAplPath & Trim(arr(1))
                                End If
                            End If
                    End Select
            End Select
ERROR_NEXT:
        End While

        FileClose(FFJ)

        '書き換えうながし
        FFJ = FreeFile()
        FileOpen(FFJ, FileName, OpenMode.Output)

        ' The rewrite always begins with INIT=AUTO. Only resolved paths are written back, so
        ' entries whose files were not found disappear from the ini file.
        PrintLine(FFJ, "INIT=AUTO")
        If Not gstrClassFile = "" Then
            PrintLine(FFJ, "CLASS=" & gstrClassFile)
        End If
        If Not gstrRoomFile = "" Then
            PrintLine(FFJ, "ROOM=" & gstrRoomFile)
        End If
        If Not gstrLessonFile = "" Then
            PrintLine(FFJ, "LESSON=" & gstrLessonFile)
        End If
        If Not gstrTeachFile = "" Then
            PrintLine(FFJ, "TEACH=" & gstrTeachFile)
        End If
        If Not gstrJKantanFile = "" Then
            PrintLine(FFJ, "JKANTAN=" & gstrJKantanFile)
        End If
        If Not gstrGoutFile = "" Then
            PrintLine(FFJ, "GOUT" & "=" & gstrGoutFile)
        End If
        FileClose(FFJ)
        ChDir(Wd)

        ' These arrays are resized to gintRoom + 1 while their existing contents are kept.
        ReDim Preserve InRoom(gintRoom + 1)
        ReDim Preserve InRoom2(gintRoom + 1)

        '正常に終了
        On Error GoTo 0

        Exit Sub


ERROR_INPUT: 'ファイルの内容が壊れています。
        Err.Clear()
        ' Style 16 shows the critical icon. Resume clears the error state and continues at the
        ' cleanup label.
        MsgBox(FileName & "ファイルが開けません。" & "ファイルの内容が壊れています", 16, "学事システム出力設定ファイル読み込みエラー")
        Resume ERROR_END

ERROR_PROC: '存在しない場合は設定しない
        Err.Clear()

ERROR_END: 'エラーが発生した場合
        ' FFJ is closed here whether the failure happened while reading or while rewriting.
        FileClose(FFJ)
        ChDir(Wd)
        On Error Resume Next
        Exit Sub


    End Sub
End Module
