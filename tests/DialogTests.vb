''' <summary>
''' Drives two dialogs through Form1's menu: COM Setup's timeout validation and the comm analyzer's
''' printing, pause, resume and clear. Timers from OnForm act on each modal dialog while the menu
''' click blocks.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub COMSetupTimeoutOutOfRangeBecomes100()
        Dim seen As New List(Of String)
        Using frm As Form1 = ShowForm1()
            Using OnForm(Of COMSetup)(Sub(dlg)
                                          ' 50000 and 99 are out of range and become 100, while
                                          ' 5000 is kept.
                                          For Each entry As String In {"50000", "99", "5000"}
                                              dlg.txtMBTimeout.Text = entry
                                              ' ValidateChildren runs the field's validation as
                                              ' leaving the field would.
                                              dlg.ValidateChildren()
                                              seen.Add(dlg.txtMBTimeout.Text)
                                          Next
                                          ' Cancel closes the dialog so the menu click can return.
                                          dlg.Cancel_Button.PerformClick()
                                      End Sub)
                frm.COMSetupToolStripMenuItem.PerformClick()
            End Using
        End Using
        Assert.Equal({"100", "100", "5000"}, seen)
    End Sub

    <Fact>
    Public Sub CommAnalyzerPausesResumesAndClears()
        Using frm As Form1 = ShowForm1()
            frm.CommAnalyzerToolStripMenuItem.PerformClick()
            Dim ca As frmCommAnal = Application.OpenForms.OfType(Of frmCommAnal).Single(Function(f) f.Visible)
            ca.PrintMsg("first")
            ' PrintMsg output appears only after the message loop runs, hence the WaitFor.
            WaitFor(Function() ca.rtf1.Text.Contains("first"))
            'Output goes after what the user selected, not over it
            ca.rtf1.SelectAll()
            ca.PrintMsg("after")
            WaitFor(Function() ca.rtf1.Text.Contains("after"))
            Assert.True(ca.rtf1.Text.IndexOf("first") < ca.rtf1.Text.IndexOf("after"))

            ca.PauseResumeToolStripMenuItem.PerformClick()
            Assert.Equal("Resume", ca.PauseResumeToolStripMenuItem.Text)
            ca.PrintMsg("second")
            ca.PrintMsg("third")
            ' Sleeping and pumping gives paused output time to appear if it were going to.
            Threading.Thread.Sleep(300)
            Application.DoEvents()
            Assert.DoesNotContain("third", ca.rtf1.Text)

            'Only the last message of the pause is printed on resume
            ca.PauseResumeToolStripMenuItem.PerformClick()
            WaitFor(Function() ca.rtf1.Text.Contains("third"))
            Assert.DoesNotContain("second", ca.rtf1.Text)

            ca.ClearToolStripMenuItem.PerformClick()
            ' Clear empties the text at once, with no wait needed.
            Assert.Equal("", ca.rtf1.Text)
            ca.CloseToolStripMenuItem.PerformClick()
        End Using
    End Sub
End Class
