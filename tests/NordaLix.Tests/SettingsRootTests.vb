' Settings that the program saves are read back where it reads them: the display boxes of the
' timetable view (frmTenall2) and of its second view (frmTenav2), ticked, kept after the view is
' closed and opened again, with Data/start.ide loaded behind the trial check.
Public Class SettingsRootTests
    Implements IDisposable

    Private ReadOnly putBack As Action = KeepSettings()

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseChildren()
        putBack()
    End Sub

    <Fact>
    Public Sub TickedDisplayBoxIsTickedAgainWhenTheViewReopens()
        AppHarness.OpenIde("start.ide")
        Dim main As mdi2019 = NordaLix.My.Forms.mdi2019
        ' The views show a guide box the first time they open. The box is left unticked, as it was.
        AnswerBoxes(DialogResult.OK,
            Sub()
                Try
                    main.menuITIRAN_Click(Nothing, EventArgs.Empty)
                    Dim all As frmTenall2 = NordaLix.My.Forms.frmTenall2
                    all._Check1_2.CheckState = CheckState.Unchecked
                    all._Check1_2.CheckState = CheckState.Checked
                    all.Close()
                    main.menuITIRAN_Click(Nothing, EventArgs.Empty)
                    Assert.Equal(CheckState.Checked, NordaLix.My.Forms.frmTenall2._Check1_2.CheckState)
                    NordaLix.My.Forms.frmTenall2._Check1_2.CheckState = CheckState.Unchecked

                    CallHandler(NordaLix.My.Forms.frmTenall2, "Command11_Click")
                    Application.DoEvents()
                    Dim v2 As frmTenav2 = NordaLix.My.Forms.frmTenav2
                    v2._Check1_2.CheckState = CheckState.Unchecked
                    v2._Check1_2.CheckState = CheckState.Checked
                    v2.Close()
                    CallHandler(NordaLix.My.Forms.frmTenall2, "Command11_Click")
                    Application.DoEvents()
                    Assert.Equal(CheckState.Checked, NordaLix.My.Forms.frmTenav2._Check1_2.CheckState)
                    NordaLix.My.Forms.frmTenav2._Check1_2.CheckState = CheckState.Unchecked
                Finally
                    AppHarness.CloseChildren()
                End Try
            End Sub)
    End Sub

End Class
