Imports System.IO

Public Class GraphTests

    <Fact>
    Public Sub Form1StartsWithItsPartsLoaded()
        Using frm As Form1 = ShowForm1()
            Assert.Equal({"COM Setup...", "Modbus Write...", "Comm Analyzer", "Save Config...", "4G Config..."},
                         frm.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
            'DDDModbus1's Load built its register table, rows 0 to 12000
            Assert.Equal("0", frm.DDDModbus1.GetModbusValue(12000))
            Assert.Equal("", frm.DDDModbus1.GetModbusValue(12001))
            Assert.Equal("559", frm.txtRegisterToPlot.Text)
            Assert.True(frm.BBGraph1.Visible And frm.BBGraph21.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LogViewerPlotsPickedChannelsAndZoomsAndScrolls()
        Dim csv As String = Path.GetTempFileName()
        'Field 0 ignored, date, time, then channels: channel k of row i holds k * 1000 + i
        File.WriteAllLines(csv, Enumerable.Range(0, 60).Select(Function(i) String.Format("x,2026-12-15,10:{0:00}:00,{1},{2},{3},{4}", i, 1000 + i, 2000 + i, 3000 + i, 4000 + i)))
        Using frm As Form1 = ShowForm1()
            Dim g As BBGraph2 = OpenLog(frm, csv)
            g.cmbG1T1.SelectedIndex = 0
            g.cmbG1T2.SelectedIndex = 1
            g.cmbG2T1.SelectedIndex = 2
            g.cmbG2T2.SelectedIndex = 3

            'The cursor snaps to the nearest point and each trace shows its channel's value there
            Raise(g.pnlDraw, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, g.pnlDraw.Width \ 2, 100, 0))
            Settle()
            Dim row As Decimal = CDec(g.lblCursor1.Text) - 1000
            Assert.InRange(row, 20, 40)
            'The value shown is the one of the row at the cursor's time, 10:row:00
            Dim shown As Date = CDate(g.lblCursorValue.Text.Split("("c, ")"c)(1))
            Assert.Equal(row, Math.Round(CDec(shown.TimeOfDay.TotalMinutes) - 600))
            Assert.Equal({2000 + row, 3000 + row, 4000 + row}, {CDec(g.lblCursor2.Text), CDec(g.lblCursor3.Text), CDec(g.lblCursor4.Text)})

            'Zooming in shows an earlier time at the same pixel, and scrolling a later one
            g.tsbZoomIn.PerformClick()
            Settle()
            Dim zoomed As Decimal = CDec(g.lblCursor1.Text) - 1000
            Assert.InRange(zoomed, row * 0.7D, row * 0.8D)
            Raise(g.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 5))
            Settle()
            Assert.True(CDec(g.lblCursor1.Text) - 1000 > zoomed + 10)
        End Using
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub LogViewerLoadsAll32ChannelsOnceAndDrawsRowsOfOneTime()
        Dim csv As String = Path.GetTempFileName()
        'Two rows of one time; channel k holds k
        Dim line As String = "x,2026-12-15,10:00:00," & String.Join(",", Enumerable.Range(1, 32))
        File.WriteAllLines(csv, {line, line})
        Using frm As Form1 = ShowForm1()
            Dim g As BBGraph2 = OpenLog(frm, csv)
            'Opened again and cancelled, nothing is read
            Using Answer("Cancel")
                g.tsbOpen.PerformClick()
            End Using
            Assert.Equal(2, g.ds.Tables("t").Rows.Count)
            Assert.Equal(32D, g.ds.Tables("t").Rows(1)("Channel 32"))

            'A trace over rows of one time draws with no error box
            Using box As Timer = Answer("OK")
                g.cmbG1T1.SelectedIndex = 31
                Settle()
                Assert.True(box.Enabled)
            End Using
        End Using
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub LiveTrendPlotsItsPointsInsideTheBorder()
        Using frm As Form1 = ShowForm1()
            Dim graph As BBGraph = frm.BBGraph1
            graph.AddPoint(10, Now)
            graph.AddPoint(30, Now.AddSeconds(1))
            graph.AddPoint(20, Now.AddSeconds(2))
            Dim bmp As New Bitmap(graph.Width, graph.Height)
            graph.DrawToBitmap(bmp, New Rectangle(0, 0, graph.Width, graph.Height))
            Dim blue As New List(Of Point)
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb() Then blue.Add(New Point(x, y))
                Next
            Next
            Assert.NotEmpty(blue)
            Assert.All(blue, Sub(p) Assert.True(p.X >= 46 And p.X <= graph.Width - 8 And p.Y >= 8 And p.Y <= graph.Height - 28))

            'A repaint of the top left quarter, as when a window moves off it, draws it as a whole repaint does
            Dim quarter As New Rectangle(0, 0, graph.Width \ 2, graph.Height \ 2)
            Dim whole As Bitmap = Painted(graph, graph.ClientRectangle), part As Bitmap = Painted(graph, quarter)
            Assert.Equal(0, Enumerable.Range(0, quarter.Width * quarter.Height).Count(
                         Function(i) whole.GetPixel(i Mod quarter.Width, i \ quarter.Width) <> part.GetPixel(i Mod quarter.Width, i \ quarter.Width)))
        End Using
    End Sub

    'Opens the CSV file in Form1's log viewer with its Open button
    Private Function OpenLog(ByVal frm As Form1, ByVal csv As String) As BBGraph2
        Dim g As BBGraph2 = frm.BBGraph21
        g.OpenFileDialog1.FileName = csv
        Using Answer("Open")
            g.tsbOpen.PerformClick()
        End Using
        Return g
    End Function

    'Paints the control into a bitmap as a repaint of clip would
    Private Function Painted(ByVal target As Control, ByVal clip As Rectangle) As Bitmap
        Dim bmp As New Bitmap(target.Width, target.Height)
        Using gr As Graphics = Graphics.FromImage(bmp)
            Raise(target, "OnPaint", New PaintEventArgs(gr, clip))
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub PlotPointsCheckBoxMenuAndPropertyAgree()
        Using frm As Form1 = ShowForm1()
            Dim g As BBGraph2 = frm.BBGraph21
            g.chkPlotPoints.Checked = True
            Assert.True(g.PlotPoints And g.PlotPointsToolStripMenuItem.Checked)
            g.PlotPoints = False
            Assert.False(g.chkPlotPoints.Checked Or g.PlotPointsToolStripMenuItem.Checked)
            g.PlotPointsToolStripMenuItem.PerformClick()
            Assert.True(g.PlotPoints And g.chkPlotPoints.Checked)
        End Using
    End Sub
End Class
