Imports System.ComponentModel

Public Class BBGraph2

    Dim csvRows() As String
    Public ds As New Data.DataSet
    Dim g As Graphics     'NT-09/01/11-N data fields for the graph

    Dim numGraphs As Integer = 2         'NT-09/11/11-N # of separate graphs
    ''' <summary>
    ''' Indices 1 and 2 are the two graphs, matching GraphNum. Index 0 is not used for drawing.
    ''' </summary>
    Dim mRect(2) As Rectangle       'Rect for each graph
    Dim mCursorPosition As DateTime 'Time at the cursor position
    Dim mCursorPix As Integer           'Pix@ last MouseUp
    Dim mBorderLeft As Integer = 50     'left border
    Dim mBorderRight As Integer = 50    'right border
    Dim mBorderTop As Integer = 20      'used for titles
    Dim mBorderBottom As Integer = 30   'used for time scale under last graph
    Dim mNumXGridLines As Integer = 10  'Number of x grid lines
    Dim mNumYGridLines As Integer = 5   'Number of y grid lines
    Dim mXScaleMax As UInteger          'x max range scale
    Dim mXScaleMin As UInteger          'x min range scale
    Dim mPlotPoints As Boolean = False  'plot points on grap
    Dim mYAutoScale As Boolean = False  'autoscale y (uses max and min of a range)
    Dim mScaleFont As New System.Drawing.Font("Arial", 8, FontStyle.Bold)  'font used for scales
    Dim mScaleBrush As New SolidBrush(Color.Black)                         'color for scales
    Dim maxX As DateTime           'max time to view
    Dim minX As DateTime           'min time to view
    ''' <summary>
    ''' Share of the whole time range shown, up to 1, where 1 shows everything.
    ''' </summary>
    Dim maxXx As Decimal = 1    'per centage of total data
    Dim XSpan As Integer               'span between maxX and minX
    ''' <summary>
    ''' Each unit shifts the window by 10% of the visible span.
    ''' </summary>
    Dim scrollCount As Integer     'used to scroll
    'List of Pens used with each graph

    Dim bbTmp(1) As BBTrace
    ''' <summary>
    ''' Keyed "Pen1" to "Pen4". Iteration follows insertion order.
    ''' </summary>
    Dim cPens As New Collection


    Public Property PlotPoints()
        Get
            Return PlotPointsToolStripMenuItem.Checked
        End Get
        Set(ByVal Value)
            PlotPointsToolStripMenuItem.Checked = Value
            Me.Refresh()
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        g = Me.CreateGraphics 'make a new graphics object from this control

        BuildDataSet()
        'Add a default pen
        bbTmp(0) = New BBTrace
        bbTmp(0).PlotColor = Color.Red : bbTmp(0).LineWeight = 2

        bbTmp(1) = New BBTrace
        bbTmp(1).PlotColor = Color.Purple : bbTmp(1).LineWeight = 2

        For i As Integer = 1 To 32
            cmbG1T1.Items.Add("Channel " & i)
            cmbG1T2.Items.Add("Channel " & i)
            cmbG2T1.Items.Add("Channel " & i)
            cmbG2T2.Items.Add("Channel " & i)
        Next
    End Sub

    'Mono's Refresh invalidates only the direct children, and the graphs are drawn in pnlDraw further down
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        pnlDraw.Refresh()
    End Sub

    Private Sub BuildDataSet()
        Dim dcX As Data.DataColumn
        Dim dcY As Data.DataColumn
        'Set up the DataTables
        ds.Tables.Add("t")
        ' Column order matters: "ts" is at 0 and "Channel 1" to "Channel 32" are at 1 to 32.
        ' LoadCSV and AddPoint fill by position.
        ds.Tables("t").Columns.Add("ts", Type.GetType("System.DateTime"))
        For i As Integer = 1 To 32
            dcY = ds.Tables("t").Columns.Add("Channel " & i, Type.GetType("System.Decimal"))
            dcY.DefaultValue = 0
        Next
    End Sub

    Private Sub BBGraph2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Console.WriteLine(e.X & ", " & e.Y)
        End If
    End Sub

    Private Sub BBGraph2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub pnlDraw_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlDraw.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The pixel is kept because PlotPen snaps it to the nearest plotted point on the next
            ' paint.
            mCursorPix = e.X
            mCursorPosition = GrXUnScale(e.X)
            Console.WriteLine("MouseUp: DT = " & mCursorPosition.ToString)
            Me.Refresh()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Console.WriteLine("MouseUp: Right-Click")
        End If

    End Sub

    Private Sub pnlDraw_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlDraw.Paint

        DrawBorder(e)
        DrawYGrid(e)                'NT-09/08/11-N draw the grids first (the sequence is important to get the backgrounds right)

        'NT-09/09/11-N cycle through the Pens collection drawing each pen.
        For Each Pen As BBTrace In cPens
            PlotPen(Pen, e)
            Console.WriteLine("PlotPen(" & Pen.Name & ")")
        Next

        ' DrawXGrid and the axis loop come after PlotPen, because PlotPen recomputes minX, maxX
        ' and each pen's Y scale that they draw from, and it sets the CursorValue read below.
        DrawXGrid(e)

        For Each Pen As BBTrace In cPens
            If Pen.AxisNum = 1 Then
                DrawYAxis(e, Pen)       'NT-09/09/11-N draw a left axis for this pen
            Else
                DrawYAxis2(e, Pen)      'NT-09/09/11-N draw a right axis for this pen
            End If
        Next

        Try
            lblCursorValue.Text = "Cursor Value " & vbCrLf & "(" & mCursorPosition & ")"

            ' Item(n) is the nth pen in the order it was added, not the key "Pen" & n. With fewer
            ' than four pens Item throws, and the remaining labels keep their old text.
            lblCursor1.Text = CType(cPens.Item(1), BBTrace).CursorValue
            lblCursor2.Text = CType(cPens.Item(2), BBTrace).CursorValue
            lblCursor3.Text = CType(cPens.Item(3), BBTrace).CursorValue
            lblCursor4.Text = CType(cPens.Item(4), BBTrace).CursorValue
        Catch ex As Exception

        End Try

        DrawCursor1(e)

    End Sub

    Private Sub DrawBorder(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Stack the graphs in pnlDraw with the same height, each with mBorderTop above it for titles,
        'and leave mBorderBottom under the last one for its time labels, clear of HScrollBar1
        Dim h As Integer = (pnlDraw.ClientSize.Height - HScrollBar1.Height - mBorderBottom) / numGraphs - mBorderTop
        For k = 1 To numGraphs
            mRect(k) = New Rectangle(mBorderLeft, mBorderTop + (k - 1) * (h + mBorderTop), pnlDraw.ClientSize.Width - (mBorderLeft + mBorderRight), h)
            e.Graphics.DrawRectangle(Pens.Black, mRect(k))
        Next
    End Sub

    Private Sub DrawCursor1(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Draw a cursor as a vertical line at the time point mCursorPosition
        Dim p As New Pen(Color.DarkBlue, 3)
        Dim pt1, pt2 As Point

        'NT-09/09/11-N use xpix if it is inside the boundary
        If mCursorPix > (mRect(1).Left) And mCursorPix < (mRect(1).Right) Then
            ' Only a pixel strictly inside mRect(1) horizontally is drawn, and the same x is used
            ' on graph 2.
            pt1 = New Point(mCursorPix, mRect(1).Bottom)
            pt2 = New Point(mCursorPix, mRect(1).Top)
            e.Graphics.DrawLine(p, pt1, pt2)

            pt1 = New Point(mCursorPix, mRect(2).Bottom)
            pt2 = New Point(mCursorPix, mRect(2).Top)
            e.Graphics.DrawLine(p, pt1, pt2)
        End If
        p.Dispose()

    End Sub

    Public Sub LoadCSV()
        'Prompts to open file (called when user clicks LOAD tool).
        'DOES NOT LOADCHANNEL()
        'This should load all the data (or try)
        Dim fields() As String
        Dim csvFile As String = ""
        '***Enable by user
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then csvFile = OpenFileDialog1.FileName

            If csvFile = "" Then
                'Do nothing
            Else
                Try
                    'read it all as a CSV
                    csvRows = System.IO.File.ReadAllLines(csvFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try

                Dim i As Integer, j As Integer
                ' Rows are appended, not replaced, so a second file merges with the data already
                ' there. PlotPen sorts by time.
                For Each csvLine As String In csvRows
                    ' A line with fewer than three fields, or a time that "ts" cannot convert,
                    ' throws to the outer handler. The load stops with a message, and rows added
                    ' before that line stay in the table.
                    fields = csvLine.Split(",")
                    ' Field 1 (date) and field 2 (time) are joined into field 2, which becomes the
                    ' "ts" value. Field 0 is never stored.
                    fields(2) = fields(1) & " " & fields(2)
                    fields(1) = Nothing
                    Dim dr As Data.DataRow = ds.Tables("t").Rows.Add()
                    j = 0
                    For Each s As String In fields
                        If j > 34 Then Exit For 'safety precaution: "ts" and 32 channels
                        ' Field k goes to column k - 2, so field 2 goes to "ts", field 3 to
                        ' "Channel 1" and field 34 to "Channel 32".
                        If j > 1 Then dr(j - 2) = s
                        j += 1
                    Next
                Next
                Me.Refresh()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub LoadChannel(ByVal num As Integer)
        'manage adding a channel???
        'Load array of data into datarows
        'Show a dialog box to pick a channel.
        'Basically, copy an existing channel with a new name and color
        '***Disable by user

    End Sub

    Public Sub ClearAll()
        'Clear everything in the data table

        'Reset the TimeBase back to auto
        scrollCount = 0

        'Clear all the data but leave the data table intact
        ds.Tables("t").Rows.Clear()
        Me.Refresh()
    End Sub

    Public Sub AddPoint(ByVal val As Decimal, ByVal ts As DateTime)
        'Add a data pair (value, timestamp)
        ds.Tables("t").Rows.Add(ts, val)
        Me.Refresh()
    End Sub

    Private Sub PlotPen(ByVal PPen As BBTrace, ByVal e As System.Windows.Forms.PaintEventArgs)
        'NT-09/09/11-N modified to plot a pen in a rectangle on the graph
        'Current based on date only
        'This is different because another blob is looking at the whole array of data

        'NT-09/09/11-N pass the pen instead of the channel name
        Dim p As New Pen(PPen.PlotColor, PPen.LineWeight)         'plot color and weight from the Pen
        Dim data(), dataX() As Decimal                            'arrays of decimal data points and corresponding x values
        Dim dateUsed() As DateTime                                'actual times of data (used to determine if initial or final point has valid timestamp)
        Dim j As Integer = 0                                      'point number (x value)
        Dim ypt, ypt0 As Decimal, xpt As Integer                  'point values to plot (ypt0 is pt0's)
        Dim YScaleMax, YScaleMin As Decimal                       'used for scaling the Y values
        Dim pt0, pt1 As Point                                     'Points used in the plot
        Dim dr() As Data.DataRow                                  'the datarow selected from the DataSet
        Dim dri As Data.DataRow                                   'index for reading each element
        Dim i As Object = 0                                       'point counter (used to check if it is the first element or later element)

        'Set the ranges of the values on the x and y scales
        'NT-09/09/11-Y moved the grscale calls to the xpt and ypt section
        Try
            maxX = ds.Tables("t").AsEnumerable().Max(Function(w) w.Field(Of DateTime)("ts"))
            minX = ds.Tables("t").AsEnumerable().Min(Function(w) w.Field(Of DateTime)("ts"))

            ' maxXx is the visible share of the whole time range. Data spanning 3600 s with maxXx
            ' 0.75 shows minX to minX + 2700 s.
            maxX = DateAdd(DateInterval.Second, (maxX - minX).TotalSeconds * maxXx, minX)
            ' XSpan is taken before the scroll shift, which moves both ends equally, so it stays
            ' the visible width in whole seconds.
            XSpan = (maxX - minX).TotalSeconds

            'adjust maxX and minX based on scrolling
            Dim starget As DateTime
            ' Each scroll step moves both ends of the window by 10% of the visible span. For
            ' example, 60 visible minutes with scrollCount 2 moves the window 12 minutes later.
            starget = DateAdd(DateInterval.Minute, (maxX - minX).TotalMinutes * 0.1 * scrollCount, maxX)
            Dim sstarget As DateTime
            sstarget = DateAdd(DateInterval.Minute, (maxX - minX).TotalMinutes * 0.1 * scrollCount, minX)
            maxX = starget
            minX = sstarget
            dr = ds.Tables("t").Select("ts >= '" & sstarget & "' and ts <= '" & starget & "'", "ts ASC")

            ' The Y range comes from every row in the table, not just the visible window, so the
            ' axis holds still while zooming or scrolling. An empty table, or a pen name that is
            ' not a column, throws here and the pen is not drawn.
            YScaleMax = ds.Tables("t").AsEnumerable().Max(Function(w) w.Field(Of Decimal)(PPen.Name))
            YScaleMin = ds.Tables("t").AsEnumerable().Min(Function(w) w.Field(Of Decimal)(PPen.Name))

            'Set the y axis to the whole number greater than the max
            'Set the y axis min scale to the whole number less than the min
            'NT-09/11/11-Y changed to work on the pen (not the rectange)
            PPen.mYScaleMax = YScaleMax + 1
            ' Together with the line above, values from 10 to 20 give a scale of 9.5 to 21.
            PPen.mYScaleMin = YScaleMin - 0.5

        Catch ex As Exception
            p.Dispose()
            Exit Sub
        End Try

        'Plot each point
        'NT-09/09/11-Y refer to the offset Pen data

        i = 0

        For Each dri In dr  'For each row
            'NT-09/09/11-N notes on localization
            'The three things that used be used to calculate everything previously
            'are done here the plot working for each point.
            '1) mYScaleMax
            '2) mYScaleMin
            '3) mXScaleMax
            '4) mXScaleMin
            '5) mXRange
            '6) mYRange

            'Calculate yvalue and xvalue

            'NT-09/11/11-N use a cast to determine if a value is inside the span of interest

            If (CDate(dri("ts"))) >= (minX) Then
                ypt = CDec(dri(PPen.Name))

                ' Rows come sorted by "ts", so the first row past maxX ends the loop.
                If (CDate(dri("ts"))) > maxX Then Exit For 'Written to fix a bug

                xpt = (CDate(dri("ts")) - minX).TotalSeconds

                pt1 = New Point(GrXScale(mRect(1).Width, XSpan, xpt), GrYScale(CDec(dri(PPen.Name)), PPen))

                ' The first row only sets pt0. A row on the same pixel as the previous one draws
                ' nothing.
                If (i > 0) And (pt0 <> pt1) Then 'plot a line from the previous to this point
                    e.Graphics.DrawLine(p, pt0, pt1)
                    If PlotPointsToolStripMenuItem.Checked Then e.Graphics.DrawRectangle(p, New Rectangle(pt0.X - 2, pt0.Y - 2, 4, 4))

                    ' pt0.X 100, pt1.X 110 and a click at 106 move the cursor to 110; a tie goes
                    ' to pt0. mCursorPix is changed here, so each later pen in cPens starts from
                    ' the already snapped pixel.
                    If (mCursorPix >= pt0.X) And (mCursorPix <= pt1.X) Then 'within a width of a scan
                        'NT-09/12/11-N make sure the cursor snaps to the time with the highest pixel count
                        'If the cursor is not already on the line, find out if the original or new point is closer.
                        'Otherwise the cursor is drawn correctly.
                        If (mCursorPix - pt0.X) > (pt1.X - mCursorPix) Then
                            mCursorPix = pt1.X
                        Else
                            mCursorPix = pt0.X
                        End If

                        mCursorPosition = GrXUnScale(mCursorPix) 'Make the cutsor agree with the line no matter what
                        PPen.CursorValue = If(mCursorPix = pt0.X, ypt0, ypt)
                    End If
                End If

                pt0 = pt1
                ypt0 = ypt
            End If
            i += 1
        Next
        p.Dispose()

    End Sub

    Private Function GrXSnapTo(ByVal CurDT As DateTime) As Integer
        'Given any time, determine the left most X pix coordinate with the same amount of seconds

    End Function

    Private Function GrXUnScale(ByVal pX As Integer) As DateTime
        'Translates from pixel coordinates to a date time.
        'Based on a rectangle in pixel coordinates 
        'and a date-time range (min to max).
        Try
            Dim maxDT As Decimal = DateDiff(DateInterval.Second, minX, maxX)   'maxX - minX
            ' Pixel mBorderLeft maps to minX, and mBorderLeft plus the width of mRect(1) maps to
            ' maxX. Width 500, span 1000 s and pX 300 give 500 s after minX, rounded to whole
            ' seconds. If anything throws, the default DateTime is returned.
            Dim pXx As Decimal = (pX - mBorderLeft) / mRect(1).Width
            Dim diffSec As Integer = pXx * maxDT
            Return DateAdd(DateInterval.Second, diffSec, minX)

        Catch ex As Exception


        End Try
    End Function

    Private Function GrXScale(ByVal gx As Decimal, ByVal dxmax As Decimal, ByVal dx As Decimal) As Decimal
        'Take the new pixel scale factor, the old time scale factor, and the local time coordinate
        'then return a pix coordinate.

        ' gx is the pixel width; dxmax (the visible span) and dx (the offset) are in seconds.
        ' Width 500, span 1000 and offset 250 give 125 px right of mRect(1).Left. A span of 0
        ' (rows that share one time, or under a second in view) puts the points at the left edge.
        If dxmax = 0 Then Return mRect(1).Left
        Return gx / dxmax * dx + mRect(1).Left

    End Function

    Private Function GrYScale(ByVal dy As Decimal, ByVal PPen As BBTrace) As Decimal
        'Take the new pixel scale factor, the old y max-min value, and the local value coordinate
        'then return a pix coordinate.
        '--------------------------------------------
        'NT-09/09/11-Y converted to work on a pen (not the rectange)

        Dim outGy As Decimal
        Dim myScale As Decimal
        ' Screen y grows downward, so the scaled value is subtracted from the height. Height 100,
        ' 5 px per unit and a value 5 above mYScaleMin give 75 px below the rectangle top.
        myScale = mRect(PPen.GraphNum).Height / PPen.YSpan()
        Try
            outGy = mRect(PPen.GraphNum).Height - (myScale * (dy - PPen.mYScaleMin)) + mRect(PPen.GraphNum).Top
        Catch ex As Exception
            'do nothing
        End Try

        Return outGy

    End Function

    Private Sub DrawXGrid(ByVal e As System.Windows.Forms.PaintEventArgs)
        'NT-09/08/11-Y added e as an argument
        'label each x grid line
        Dim i As Object
        Dim p, p2, p3 As Pen
        Dim pt0, pt1 As Point
        Dim skip As Object = mRect(1).Width / mNumXGridLines
        p = New Pen(Color.Gray, 1)
        p2 = New Pen(Color.LightGray, 1)

        For k = 1 To numGraphs
            For i = 1 To mNumXGridLines - 1
                pt0 = New Point((i * skip) + mRect(k).Left, mRect(k).Bottom)
                pt1 = New Point((i * skip) + mRect(k).Left, mRect(k).Top)
                ' Only interior lines are drawn (1 to N - 1). With 10 there are 9, and the even
                ' ones are darker.
                If (i Mod 2) = 0 Then
                    e.Graphics.DrawLine(p, pt0, pt1)
                Else
                    e.Graphics.DrawLine(p2, pt0, pt1)
                End If
            Next
        Next
        p.Dispose() : p2.Dispose()

        ' Time labels appear only under the last graph, at both ends, as the date and then
        ' hh:mm:ss.
        e.Graphics.DrawString(minX.Date, mScaleFont, mScaleBrush, mRect(numGraphs).Left, mRect(numGraphs).Bottom)
        e.Graphics.DrawString(Format(minX.Hour, "00") & ":" & Format(minX.Minute, "00") & ":" & Format(minX.Second, "00"), mScaleFont, mScaleBrush, mRect(numGraphs).Left, mRect(numGraphs).Bottom + mScaleFont.Height)
        ' The right labels are shifted left by 8 times the font point size (64 px at 8 pt) so the
        ' text ends near the right edge.
        e.Graphics.DrawString(maxX.Date, mScaleFont, mScaleBrush, mRect(numGraphs).Right - ((mScaleFont.SizeInPoints) * (8)), mRect(numGraphs).Bottom)
        e.Graphics.DrawString(Format(maxX.Hour, "00") & ":" & Format(maxX.Minute, "00") & ":" & Format(maxX.Second, "00"), mScaleFont, mScaleBrush, mRect(numGraphs).Right - ((mScaleFont.SizeInPoints) * (8)), mRect(numGraphs).Bottom + mScaleFont.Height)
    End Sub

    Private Sub DrawYGrid(ByVal e As System.Windows.Forms.PaintEventArgs)
        'NT-09/08/11-Y added the e as an argument
        'label each y grid line
        Dim i As Object
        Dim p As Pen
        Dim pt0, pt1 As Point
        Dim myRange As Single
        ' Lines run from 0 to N inclusive, so both edges are drawn: 6 lines for 5. Spacing comes
        ' from mRect(1), so graph 2's lines meet its edges only if it has the same height.
        Dim skip As Object = mRect(1).Height / mNumYGridLines
        p = New Pen(Color.Gray, 1)

        For k = 1 To numGraphs
            For i = 0 To mNumYGridLines
                'Paint a line for each grid
                pt0 = New Point(mRect(k).Right, (i * skip) + mRect(k).Top)
                pt1 = New Point(mRect(k).Left, (i * skip) + mRect(k).Top)
                e.Graphics.DrawLine(p, pt0, pt1)

            Next
        Next
        p.Dispose()
    End Sub

    Private Sub DrawYAxis(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal PPen As BBTrace)
        'NT-09/09/11-N modified for a pen instead of the channel name
        'Converted to work on training rectangles as separate graphs

        'NT-09/08/11-Y added the graphics arg
        Dim sbrush As New SolidBrush(PPen.PlotColor)
        Dim i As Object
        Dim skip As Object = mRect(PPen.GraphNum).Height / mNumYGridLines

        ' The label at line i is mYScaleMin + YSpan * (N - i) / N, top down. YSpan 10 and min 0
        ' give 10, 8, 6, 4, 2, 0. Text sits 5 point-sizes left of the rectangle and is raised half
        ' a line height to centre on the line.
        For i = 0 To mNumYGridLines
            'Paint the label = i times the interval size
            'skip*i + dScaleYmin
            'Covnert decimal point to pix coordinate by subtract
            e.Graphics.DrawString(CStr(((PPen.YSpan() / mNumYGridLines) * (mNumYGridLines - i)) + PPen.mYScaleMin), mScaleFont, sbrush, mRect(PPen.GraphNum).Left - ((mScaleFont.SizeInPoints) * (5)), ((i * skip) + mRect(PPen.GraphNum).Top) - (mScaleFont.GetHeight(e.Graphics) / 2))

        Next
        sbrush.Dispose()

    End Sub

    Private Sub DrawYAxis2(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal PPen As BBTrace)
        'NT-09/09/11-N modified for a pen instead of the channel name
        'Converted to work on training rectangles as separate graphs

        'NT-09/08/11-Y added the graphics arg
        Dim sbrush As New SolidBrush(PPen.PlotColor)
        Dim i As Object
        Dim skip As Object = mRect(PPen.GraphNum).Height / mNumYGridLines

        ' Same labels as DrawYAxis, placed one point-size right of the rectangle.
        For i = 0 To mNumYGridLines
            'Paint the label = i times the interval size
            'skip*i + dScaleYmin
            'Covnert decimal point to pix coordinate by subtract
            e.Graphics.DrawString(CStr(((PPen.YSpan() / mNumYGridLines) * (mNumYGridLines - i)) + PPen.mYScaleMin), mScaleFont, sbrush, mRect(PPen.GraphNum).Right + ((mScaleFont.SizeInPoints) * (1)), ((i * skip) + mRect(PPen.GraphNum).Top) - (mScaleFont.GetHeight(e.Graphics) / 2))

        Next
        sbrush.Dispose()

    End Sub

    Private Sub tsbZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoomIn.Click


        Try

            ' Each zoom in keeps 75% of the span, with no lower bound: 1, 0.75, 0.5625.
            maxXx *= 0.75
            Me.Refresh()


            UpdateScrollbar()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsbZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoomOut.Click

        Try

            ' Zoom out is not the inverse of zoom in: 0.75 * 1.25 = 0.9375. The cap of 1 is the
            ' whole range. scrollCount is not reset here.
            maxXx *= 1.25
            If maxXx > 1 Then maxXx = 1
            Me.Refresh()


            UpdateScrollbar()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateScrollbar()
        'autoupdate scroll on zooming, scrolling, and adding data

        Try
            If maxXx = 1 Then
                HScrollBar1.Maximum = 2
            Else
                ' (1 - f) / (f / 10) is the number of 10% steps covering the hidden part of the
                ' range. f = 0.75 gives 3.33, plus 30, stored as 33. Users can reach at most
                ' Maximum - LargeChange + 1.
                HScrollBar1.Maximum = ((1 - maxXx) / (maxXx / 10)) + 30
            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpen.Click
        LoadCSV()
    End Sub

    Private Sub tsbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClear.Click
        ClearAll()
    End Sub

    Private Sub tscChanSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Console.WriteLine("Scroll: " & e.NewValue.ToString)

        scrollCount = e.NewValue
        Me.Refresh()
    End Sub

    Private Sub cmbG1T1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbG1T1.SelectedIndexChanged
        Dim lpen As BBTrace
        lpen = New BBTrace
        lpen.PlotColor = btnG1T1.BackColor
        lpen.LineWeight = 2 'default
        lpen.GraphNum = 1
        ' AxisNum 1 puts Y labels on the left and any other value on the right. GraphNum picks the
        ' mRect entry.
        lpen.AxisNum = 1
        ' PlotPen uses this text as a column name, so it must match a column made in BuildDataSet.
        lpen.Name = cmbG1T1.Text

        '***Should remove a pen by channel name
        Try
            ' Collection.Remove throws on a missing key, so the first selection just adds. The
            ' re-added pen moves to the end of cPens, which changes draw order and which cursor
            ' label shows it.
            cPens.Remove("Pen1")
        Catch ex As Exception
            'do nothing
        End Try


        cPens.Add(lpen, "Pen1")
        Me.Refresh()
    End Sub

    Private Sub btnG1T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG1T1.Click

        ' The dialog result is not checked, so on Cancel the dialog's current Color is applied. If
        ' "Pen1" has not been added yet, Item throws after the button colour has already changed.
        ColorDialog1.ShowDialog(Me)
        Try
            btnG1T1.BackColor = ColorDialog1.Color
            cPens.Item("Pen1").PlotColor = ColorDialog1.Color
            Me.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmbG1T2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbG1T2.SelectedIndexChanged
        Dim lpen As BBTrace
        lpen = New BBTrace
        lpen.PlotColor = btnG1T2.BackColor
        lpen.LineWeight = 2 'default
        lpen.GraphNum = 1
        lpen.AxisNum = 2
        lpen.Name = cmbG1T2.Text

        '***Should remove a pen by channel name
        Try
            cPens.Remove("Pen2")
        Catch ex As Exception

        End Try

        cPens.Add(lpen, "Pen2")
        Me.Refresh()
    End Sub

    Private Sub btnG1T2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG1T2.Click
        ColorDialog1.ShowDialog(Me)
        Try
            btnG1T2.BackColor = ColorDialog1.Color
            cPens.Item("Pen2").PlotColor = ColorDialog1.Color
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbG2T1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbG2T1.SelectedIndexChanged
        Dim lpen As BBTrace
        lpen = New BBTrace
        lpen.PlotColor = btnG2T1.BackColor
        lpen.LineWeight = 2 'default
        lpen.GraphNum = 2
        lpen.AxisNum = 1
        lpen.Name = cmbG2T1.Text

        '***Should remove a pen by channel name
        Try
            cPens.Remove("Pen3")
        Catch ex As Exception

        End Try

        cPens.Add(lpen, "Pen3")
        Me.Refresh()
    End Sub

    Private Sub btnG2T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG2T1.Click
        ColorDialog1.ShowDialog(Me)
        Try
            btnG2T1.BackColor = ColorDialog1.Color
            cPens.Item("Pen3").PlotColor = ColorDialog1.Color
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbG2T2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbG2T2.SelectedIndexChanged
        Dim lpen As BBTrace
        lpen = New BBTrace
        lpen.PlotColor = btnG2T2.BackColor
        lpen.LineWeight = 2 'default
        lpen.GraphNum = 2
        lpen.AxisNum = 2
        lpen.Name = cmbG2T2.Text

        '***Should remove a pen by channel name
        Try
            cPens.Remove("Pen4")
        Catch ex As Exception

        End Try

        cPens.Add(lpen, "Pen4")
        Me.Refresh()
    End Sub

    Private Sub btnG2T2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnG2T2.Click
        ColorDialog1.ShowDialog(Me)
        Try
            btnG2T2.BackColor = ColorDialog1.Color
            cPens.Item("Pen4").PlotColor = ColorDialog1.Color
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub PlotPointsToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotPointsToolStripMenuItem.CheckedChanged
        chkPlotPoints.Checked = PlotPointsToolStripMenuItem.Checked
        Me.Refresh()
    End Sub

    Private Sub chkPlotPoints_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlotPoints.CheckedChanged
        PlotPointsToolStripMenuItem.Checked = chkPlotPoints.Checked
    End Sub

    Private Sub GraphColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphColorToolStripMenuItem.Click
        ColorDialog1.ShowDialog(Me)
        Try
            ' pnlDraw.BackColor is bound to GraphBackColor with OnPropertyChanged, so the setting
            ' changes too.
            pnlDraw.BackColor = ColorDialog1.Color
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

End Class
