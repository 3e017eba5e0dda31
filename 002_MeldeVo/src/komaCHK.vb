''' <summary>
''' Bulk-sets lock digits on class, room, lesson and teacher records. sAllFlgSET splits Lockflg into
''' a ones digit and a tens digit. A digit of 0 or 1 is written into that place of each record's
''' iLock, and any other digit leaves the place unchanged. strSW selects one group with C, R, L or
''' T, or all four when empty; any other value changes nothing.
''' </summary>
Module komaCHK
    Friend Sub sAllFlgSET(ByVal Lockflg As Short, ByRef strSW As String)

        'strSW =""C"の時のみクラス

        Dim Bflg As Short, Aflg As Short

        Dim Ichi As Short
        Dim i As Short

        ' A ones digit of 0 or 1 becomes the new value, and anything else becomes the 9 marker
        ' meaning keep; Lockflg 91 gives Aflg 1.
        Ichi = CShort(Lockflg Mod 10)

        If Ichi = 0 Or Ichi = 1 Then
            Aflg = Ichi
        Else
            Aflg = 9
        End If

        ' All higher digits count here, so 110 gives 11 and no tens change. A tens digit of 1 is
        ' stored as 10 so it can be added directly.
        Ichi = CShort(Int(Lockflg / 10))

        If Ichi = 0 Or Ichi = 1 Then
            Bflg = CShort(Ichi * 10)
        Else
            Bflg = 9
        End If

        'クラスのチェックをする
        If strSW = "" Or strSW = "C" Then '★クラス時
            If gintClass > 0 Then
                For i = 1 To gintClass
                    If Aflg <> 9 Then '1の位
                        ' Clears the old ones digit and adds Aflg, so iLock 10 with Aflg 1 becomes
                        ' 11.
                        Class_Renamed(i).iLock = CInt(Int(Class_Renamed(i).iLock / 10) * 10 + Aflg)
                    End If

                    If Bflg <> 9 Then '10の位
                        ' Rebuilds iLock from the ones digit alone, so digits above the tens are
                        ' lost; iLock 111 with Bflg 0 becomes 1.
                        Class_Renamed(i).iLock = Bflg + Class_Renamed(i).iLock Mod 10
                    End If
                Next i
            End If
        End If

        '教室のチェックをする
        If strSW = "" Or strSW = "R" Then
            If gintRoom > 0 Then
                For i = 1 To gintRoom
                    If Aflg <> 9 Then '1の位
                        Room(i).iLock = CInt(Int(Room(i).iLock / 10) * 10 + Aflg)
                    End If

                    If Bflg <> 9 Then '10の位
                        Room(i).iLock = Bflg + Room(i).iLock Mod 10
                    End If
                Next i
            End If
        End If

        '科目のチェックをする
        If strSW = "" Or strSW = "L" Then
            If gintLesson > 0 Then
                For i = 1 To gintLesson

                    If Aflg <> 9 Then '1の位
                        Lesson(i).iLock = CInt(Int(Lesson(i).iLock / 10) * 10 + Aflg)
                    End If

                    If Bflg <> 9 Then '10の位
                        Lesson(i).iLock = Bflg + Lesson(i).iLock Mod 10
                    End If

                Next i
            End If
        End If

        '先生のチェックをする
        If strSW = "" Or strSW = "T" Then '★先生
            If gintTeach > 0 Then
                For i = 1 To gintTeach

                    If Aflg <> 9 Then '1の位
                        Teach(i).iLock = CInt(Int(Teach(i).iLock / 10) * 10 + Aflg)
                    End If

                    If Bflg <> 9 Then '10の位
                        Teach(i).iLock = Bflg + Teach(i).iLock Mod 10
                    End If

                Next i
            End If
        End If

    End Sub

End Module
