Imports System.Net
Imports System.Net.Sockets

'The register jobs of DDDModbus run against the stand-in unit over TCP, connected through COM Setup
Public Class UnitExchangeTests

    <Fact>
    Public Sub COMSetupConnectsDisconnectsAndReconnects()
        ' Unit ID 170 on a free loopback port.
        Dim unit As SD32Unit.Unit = StartUnit()
        Dim seen As New List(Of String)
        Using frm As Form1 = ShowForm1()
            Using boxes As Timer = Answer("OK", 3), setup As Timer = OnForm(Of COMSetup)(
                Sub(dlg)
                    dlg.txtIPAddress.Text = "127.0.0.1"
                    dlg.txtIPPort.Text = unit.Port
                    ' Checking and unchecking the socket box connects and disconnects. Each state
                    ' records the status label, whether the port is open, and whether OK is
                    ' enabled.
                    For Each use As Boolean In {True, False, True}
                        dlg.chkSocket.Checked = use
                        seen.Add(dlg.lblIPStatus.Text & " " & frm.DDDModbus1.IsPortOpen() & " " & dlg.OK_Button.Enabled)
                    Next
                    'A timeout, then an ID, that is not a number keeps the dialog open
                    Try
                        dlg.txtMBTimeout.Text = "abc"
                        ' A timeout of "abc" is refused, and so is an empty ID after it. Both keep
                        ' the dialog open, as the recorded Visible shows.
                        dlg.OK_Button.PerformClick()
                        dlg.txtMBTimeout.Text = "1000"
                        dlg.cmbModbusID.Text = ""
                        dlg.OK_Button.PerformClick()
                        seen.Add(dlg.Visible.ToString())
                    Finally
                        ' Valid values are restored in Finally so OK closes the dialog even if
                        ' something above throws.
                        dlg.txtMBTimeout.Text = "1000"
                        dlg.cmbModbusID.Text = "170"
                        dlg.OK_Button.PerformClick()
                    End Try
                End Sub)
                frm.COMSetupToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal({"Connected True True", "Disconnected False False", "Connected True True", "True"}, seen)
            ' The ID typed in the combo box is the one DDDModbus1 keeps.
            Assert.Equal(170, frm.DDDModbus1.mModbusID)
            ' OK with an open connection leaves polling running.
            Assert.True(frm.DDDModbus1.tmrPollEngine.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub COMSetupRefusedPortLeavesOKDisabled()
        ' Binding to port 0 picks a free port. Stopping the listener leaves nothing there, so the
        ' connection is refused.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Dim checked, okEnabled As Boolean
        Using frm As Form1 = ShowForm1()
            'PortConnect, and PortDisconnect where its Disconnect throws, tell of their failures in message boxes
            Using boxes As Timer = Answer("OK", 2), setup As Timer = OnForm(Of COMSetup)(
                Sub(dlg)
                    dlg.txtIPAddress.Text = "127.0.0.1"
                    dlg.txtIPPort.Text = port
                    dlg.chkSocket.Checked = True
                    checked = dlg.chkSocket.Checked
                    okEnabled = dlg.OK_Button.Enabled
                    dlg.Cancel_Button.PerformClick()
                End Sub)
                frm.COMSetupToolStripMenuItem.PerformClick()
            End Using
            ' After the failed connect, the box reads unchecked and OK stays disabled.
            Assert.False(checked Or okEnabled)
            Assert.False(frm.DDDModbus1.IsPortOpen())
        End Using
    End Sub

    <Fact>
    Public Sub PolledRegistersComeBackWithTheUnitsValues()
        Dim unit As SD32Unit.Unit = StartUnit()
        unit.Registers(100) = 1200
        ' 65534 lies above the signed 16-bit range, to check that it reads back unsigned.
        unit.Registers(101) = 65534
        unit.Registers(11000) = 7
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            Dim ddd As DDDModbus = frm.DDDModbus1
            'RecComplete's handlers see each read's values stored
            Dim atComplete As New List(Of String)
            ' The first read stores 1200 while 11000 still shows 0 from the empty register table.
            ' This gives "1200/0" then "1200/7", so values are stored before RecComplete is
            ' raised.
            AddHandler ddd.RecComplete, Sub(key As String) atComplete.Add(ddd.GetModbusValue(100) & "/" & ddd.GetModbusValue(11000))
            ' One request reads 100 and 101 together.
            ddd.bbAddMBRequest(100, 2)
            ddd.bbAddMBRequest(11000, 1)
            WaitFor(Function() ddd.RequestCount = 0)
            Assert.Equal({"1200/0", "1200/7"}, atComplete)
            Assert.Equal({"1200", "65534", "7"}, {ddd.GetModbusValue(100), ddd.GetModbusValue(101), ddd.GetModbusValue(11000)})
            Assert.Equal(65534, ddd.GetModbusInt(101))
            ' Only registers that were read get a timestamp, so 11001 stays "".
            Assert.True(IsDate(ddd.GetModbusTimeStamp(11000)))
            Assert.Equal("", ddd.GetModbusTimeStamp(11001))

            ddd.bbAddMBRequest(102, 1)
            ddd.bbAddMBWrite(103, 1)
            ' Clearing empties both the read queue and the write queue.
            ddd.RequestsClearAll()
            Assert.Equal(0, ddd.RequestCount + ddd.WriteCount)
        End Using
    End Sub

    <Fact>
    Public Sub ModbusWriteChangesTheRegisterOnlyWhenConfirmed()
        Dim unit As SD32Unit.Unit = StartUnit()
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            ' No comes first: the dialog stays open, Cancel closes it, and nothing is queued. Yes
            ' then queues one write.
            For Each confirm As String In {"No", "Yes"}
                Using answering As Timer = Answer(confirm), writing As Timer = OnForm(Of dlgModbusWrite)(
                    Sub(dlg)
                        dlg.cmbModbusRegisters.Text = "6000"
                        dlg.txtNewValue.Text = "4321"
                        'Answered No, the dialog stays open
                        dlg.OK_Button.PerformClick()
                        If dlg.Visible Then dlg.Cancel_Button.PerformClick()
                    End Sub)
                    frm.ModbusWriteToolStripMenuItem.PerformClick()
                End Using
                ' WriteCount counts the write while it is still queued, before polling sends it.
                Assert.Equal(If(confirm = "Yes", 1, 0), frm.DDDModbus1.WriteCount)
            Next
            WaitFor(Function() unit.Registers(6000) = 4321)
            'A negative value goes out as its 16-bit two's complement
            frm.DDDModbus1.bbAddMBWrite(6001, -2)
            ' -2 goes out as 65534.
            WaitFor(Function() unit.Registers(6001) = 65534)
        End Using
    End Sub

    <Fact>
    Public Sub SiteNameIsWrittenAndReadBack()
        Dim unit As SD32Unit.Unit = StartUnit()
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            Dim ddd As DDDModbus = frm.DDDModbus1
            ' Two characters per register, high byte first: "A","B" is 4142 hex = 16706. The next
            ' register ends up with 5F5F hex = 24415, which reads back as "__".
            ddd.SetSiteName("AB")
            WaitFor(Function() unit.Registers(6938) = 24415)
            Assert.Equal(16706, unit.Registers(6937))
            ddd.bbAddMBRequest(DDDModbus.SD32.MBSITENAME, 2)
            WaitFor(Function() ddd.GetSiteName() = "AB__")
        End Using
    End Sub

    <Fact>
    Public Sub DigitalInputsAndRelaysReadTheirImageBits()
        Dim unit As SD32Unit.Unit = StartUnit()
        unit.Registers(DDDModbus.SD32.DIGINIMAGE1) = &H8001     'inputs 1 and 16
        unit.Registers(DDDModbus.SD32.DIGINIMAGE2) = &H2        'input 18
        unit.Registers(DDDModbus.SD32.RELAYIMAGE) = &H10        'relay 5
        unit.Registers(DDDModbus.SD32.RELAY1732IMAGE) = &H8     'relay 20
        unit.Registers(DDDModbus.SD32.RELAY33IMAGE) = &H1       'relay 33
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            Dim ddd As DDDModbus = frm.DDDModbus1
            Assert.False(ddd.GetDigitalInput(1) Or ddd.GetRelayOutput(5))
            ' This three-register read must also cover DIGINIMAGE2 and RELAYIMAGE, since no other
            ' read here fetches them.
            ddd.bbAddMBRequest(DDDModbus.SD32.DIGINIMAGE1, 3)
            ddd.bbAddMBRequest(DDDModbus.SD32.RELAY1732IMAGE, 1)
            WaitFor(Function() ddd.RequestCount = 0)
            ' &H8001 sets bits 0 and 15, giving inputs 1 and 16. Bit 1 of the second image
            ' register gives input 18.
            Assert.Equal({1, 16, 18}, Enumerable.Range(1, 32).Where(Function(i) ddd.GetDigitalInput(i)))
            'Relay 33 reads as off while its image register is unread
            Assert.Equal({5, 20}, Enumerable.Range(1, 34).Where(Function(i) ddd.GetRelayOutput(i)))
            ddd.bbAddMBRequest(DDDModbus.SD32.RELAY33IMAGE, 1)
            WaitFor(Function() ddd.RequestCount = 0)
            Assert.Equal({5, 20, 33}, Enumerable.Range(1, 34).Where(Function(i) ddd.GetRelayOutput(i)))
        End Using
    End Sub

    <Fact>
    Public Sub CommAnalyzerShowsTheWholeFrames()
        Dim unit As SD32Unit.Unit = StartUnit()
        unit.Registers(559) = 1200
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            frm.CommAnalyzerToolStripMenuItem.PerformClick()
            Dim ca As frmCommAnal = Application.OpenForms.OfType(Of frmCommAnal).Single(Function(f) f.Visible)
            'Form1's live trend reads register 559 (22F): the request and the reply with 1200 (4B0)
            WaitFor(Function() ca.rtf1.Text.Contains("RX: AA 03 02 04 B0 "))
            Assert.Contains(": Read", ca.rtf1.Text)
            ' The request holds start 02 2F and count 00 01, then two CRC bytes and the line end.
            Assert.Matches("TX: AA 03 02 2F 00 01( [0-9A-F]{2}){2} \r?\n", ca.rtf1.Text)

            'A write of 4321 (10E1) to 6000 (1770) goes out as 9 bytes and the CRC
            frm.DDDModbus1.bbAddMBWrite(6000, 4321)
            WaitFor(Function() ca.rtf1.Text.Contains(": Write"))
            ' Function 10, start 17 70, count 00 01, byte count 02 and value 10 E1 make the 9
            ' bytes before the CRC.
            Assert.Matches("TX: AA 10 17 70 00 01 02 10 E1( [0-9A-F]{2}){2} \r?\n", ca.rtf1.Text)
            ca.CloseToolStripMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub LiveTrendPlotsEachNewValueOfTheRegister()
        Dim unit As SD32Unit.Unit = StartUnit()
        Using frm As Form1 = ShowForm1()
            Connect(frm, unit.Port)
            For Each value As UShort In {100, 250, 175}
                unit.Registers(559) = value
                ' The plot timer's polling of register 559 picks up each new value.
                WaitFor(Function() Points(frm.BBGraph1).LastOrDefault() = value)
            Next
            Dim pts As List(Of Decimal) = Points(frm.BBGraph1)
            ' Zeros come from points plotted before the first value was read. Distinct merges
            ' repeated reads of one value.
            Assert.Equal({100D, 250D, 175D}, pts.Where(Function(v) v <> 0).Distinct())
        End Using
    End Sub

    Private Function Points(ByVal graph As BBGraph) As List(Of Decimal)
        ' BBGraph's points live in its private DataSet ds, read here by reflection, in table "t",
        ' column "val".
        Dim ds As DataSet = GetType(BBGraph).GetField("ds", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(graph)
        Return ds.Tables("t").Rows.Cast(Of DataRow).Select(Function(r) CDec(r("val"))).ToList()
    End Function
End Class
