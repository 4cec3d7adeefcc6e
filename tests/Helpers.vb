Imports System.Reflection

Module Helpers
    'Pumps the message loop until done() holds; fails after seconds
    Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim limit As DateTime = Now.AddSeconds(seconds)
        Do Until done()
            If Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    'Lets the message loop paint what changed
    Sub Settle()
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    'While a modal window blocks the test, a timer runs act on the next times visible forms that match
    Function OnForm(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form), Optional ByVal times As Integer = 1) As Timer
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso match(o))
                                 If f Is Nothing Then Return
                                 times -= 1
                                 If times = 0 Then tmr.Stop()
                                 act(f)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Timer
        Return OnForm(Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Function

    'Clicks a button of the next message boxes or file dialogs
    Function Answer(ByVal button As String, Optional ByVal times As Integer = 1) As Timer
        Return OnForm(Function(f) f.GetType().Name = "MessageBoxForm" OrElse f.GetType().Name = "DialogForm",
                      Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick(), times)
    End Function

    'Calls a control's protected event raiser, as a mouse or scroll bar would
    Sub Raise(ByVal target As Control, ByVal raiser As String, ByVal e As EventArgs)
        target.GetType().GetMethod(raiser, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Function ShowForm1() As Form1
        Dim frm As New Form1
        frm.Show()
        Settle()
        Return frm
    End Function

    Function StartUnit() As SD32Unit.Unit
        Dim unit As New SD32Unit.Unit(0, 170)
        Dim th As New Threading.Thread(AddressOf unit.Serve) With {.IsBackground = True}
        th.Start()
        Return unit
    End Function

    'Connects DDDModbus1 to the port as a user does in COM Setup, and returns the status it showed
    Function Connect(ByVal frm As Form1, ByVal port As Integer) As String
        Dim status As String = ""
        Using OnForm(Of COMSetup)(Sub(dlg)
                                      dlg.txtIPAddress.Text = "127.0.0.1"
                                      dlg.txtIPPort.Text = port
                                      dlg.chkSocket.Checked = True
                                      status = dlg.lblIPStatus.Text
                                      dlg.OK_Button.PerformClick()
                                  End Sub)
            frm.COMSetupToolStripMenuItem.PerformClick()
        End Using
        Return status
    End Function
End Module
