Imports System.IO

'Form1's Save Config and 4G Config against the stand-in unit
Public Class ConfigTests

    <Fact>
    Public Sub SaveConfigWritesTheConfigRegistersAsRead()
        ' Starts a server with Modbus ID 170 on a free loopback port, on a background thread.
        Dim unit As SD32Unit.Unit = StartUnit()
        For reg As Integer = DDDModbus.SD32.COMM1MODE To DDDModbus.SD32.IN18MODE
            ' Each config register holds its own number minus 6000, so the expected file can be
            ' computed from the register number alone.
            unit.Registers(reg) = reg - 6000
        Next
        Dim saved As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            ' Naming the file first means the Save click in the file dialog writes to this
            ' temporary path.
            frm.SaveFileDialog1.FileName = saved
            Using Answer("Save")
                frm.SaveConfigToolStripMenuItem.PerformClick()
            End Using
        End Using
        ' 24 lines are expected, from "6929,929" to "6952,952", in register order.
        Assert.Equal(Enumerable.Range(6929, 24).Select(Function(reg) reg & "," & (reg - 6000)), File.ReadAllLines(saved))
        File.Delete(saved)
    End Sub

    <Fact>
    Public Sub SaveConfigCancelWritesNothingAndClearsTheReads()
        Dim unit As SD32Unit.Unit = StartUnit()
        Dim saved As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            frm.SaveFileDialog1.FileName = saved
            ' Cancel is clicked on dlgSaveConfig, so the file dialog never opens and the Save
            ' answer goes unused.
            Using save As Timer = Answer("Save"), cancel As Timer = OnForm(Of dlgSaveConfig)(Sub(dlg) dlg.Cancel_Button.PerformClick())
                frm.SaveConfigToolStripMenuItem.PerformClick()
            End Using
            ' Cancelling the dialog leaves none of the queued configuration reads behind.
            Assert.Equal(0, frm.DDDModbus1.RequestCount)
        End Using
        Assert.False(File.Exists(saved))
    End Sub

    <Fact>
    Public Sub FourGConfigOpensOnTheUnitsMapAndWritesTheChoice()
        Dim unit As SD32Unit.Unit = StartUnit()
        ' 1026 should open the dialog showing box input, box 2, input 5.
        unit.Registers(DDDModbus.SD32.RF4GMAP) = 1026
        Dim shown As String = ""
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            Using OnForm(Of frm4GConfig)(Sub(dlg)
                                             ' Records what the dialog showed before changing it
                                             ' to special register 1.
                                             shown = dlg.rbBoxInput.Checked & " " & dlg.cmbBoxNum.Text & "/" & dlg.cmbInputNum.Text
                                             dlg.rbSpecialRegister.Checked = True
                                             dlg.cmbSpecialRegister.Text = "1"
                                             dlg.btnOK.PerformClick()
                                         End Sub)
                ' PerformClick blocks inside ShowDialog until the timer acts on the open dialog.
                frm.Config4GToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal("True 2/5", shown)
            ' The write reaches the unit only through polling, so the test waits for the register
            ' to change.
            WaitFor(Function() unit.Registers(DDDModbus.SD32.RF4GMAP) = 883)
        End Using
    End Sub

    <Fact>
    Public Sub FourGConfigRefusesNonNumericEntriesAndCancelWritesNothing()
        Dim unit As SD32Unit.Unit = StartUnit()
        unit.Registers(DDDModbus.SD32.RF4GMAP) = 1026
        ' Starting at True means the later False can only come from ValidateChildren refusing
        ' "abc".
        Dim valid As Boolean = True
        Dim stayed As Boolean
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            ' Two message boxes are expected, and the timer stops after answering both. A
            ' still-enabled timer would mean one of them never appeared.
            Using box As Timer = Answer("OK", 2), config As Timer = OnForm(Of frm4GConfig)(
                Sub(dlg)
                    dlg.rbCustom.Checked = True
                    dlg.cmbCustom.Text = "abc"
                    valid = dlg.ValidateChildren()
                    dlg.rbBoxInput.Checked = True
                    'OK with an empty input number says why and keeps the dialog open
                    dlg.cmbInputNum.Text = ""
                    Try
                        dlg.btnOK.PerformClick()
                        stayed = dlg.Visible
                    Finally
                        ' Cancel runs in Finally so the modal dialog always closes and the click
                        ' on the menu item returns.
                        dlg.btnCancel.PerformClick()
                    End Try
                End Sub)
                frm.Config4GToolStripMenuItem.PerformClick()
                Assert.False(box.Enabled)
            End Using
            Assert.False(valid)
            Assert.True(stayed)
            Assert.Equal(0, frm.DDDModbus1.WriteCount)
        End Using
        ' A cancelled dialog queues no write, so the unit keeps its starting value.
        Assert.Equal(1026, unit.Registers(DDDModbus.SD32.RF4GMAP))
    End Sub
End Class
