' A control that stores timestamped decimal values in an in-memory table and redraws them as a
' line chart on each paint. AddPoint appends a row and calls Refresh, which raises Paint. The
' Paint handler draws the border, the Y grid, the trace and then the X grid. Each step reads
' fields set by an earlier step: mRectBorder from DrawBorder, and minX, maxX and the scale limits
' from PlotPen. DrawYGrid runs before PlotPen, so its labels use the Y limits stored by the
' previous paint.
Imports System.Drawing.Drawing2D

Public Class BBGraph

    ''' <summary>
    ''' Holds table "t" with a ts date column and a val decimal column; every plot and label is
    ''' computed from it.
    ''' </summary>
    Dim ds As New DataSet

    Dim g As Graphics
    Dim mRectBorder As Rectangle
    ''' <summary>
    ''' Pixel margins around the plot area: the left one leaves room for Y labels, and the bottom
    ''' one for two lines of X labels.
    ''' </summary>
    Dim mBorderLeft As Integer = 50
    Dim mBorderRight As Integer = 10
    Dim mBorderTop As Integer = 10
    Dim mBorderBottom As Integer = 30
    Dim mNumXGridLines As Integer = 10
    Dim mNumYGridLines As Integer = 5
    Dim mXScaleMax As Integer
    Dim mXScaleMin As Integer
    Dim mPlotPoints As Boolean = True
    Dim mYAutoScale As Boolean = False
    Dim mYScaleMax As Integer = 50000
    Dim mYScaleMin As Integer
    Dim mScaleFont As New Font("Arial", 8)
    Dim mScaleBrush As New SolidBrush(Color.Black)
    Dim maxX As DateTime, minX As DateTime
    Dim maxY As Decimal, minY As Decimal
    ''' <summary>
    ''' Width of the shown time window, in minutes.
    ''' </summary>
    Dim mDispMins As Integer = 1

    ''' <summary>
    ''' Only element 0 is created; its Y scale limits and YSpan drive GrYScale and the Y labels.
    ''' </summary>
    Dim bbTmp(1) As BBTrace

    Sub New()
        Me.InitializeComponent()
        g = Me.CreateGraphics

        ds.Tables.Add("t")  'Initialize table
        ' The typed columns let PlotPen read values with Field(Of Date) and Field(Of Decimal).
        ds.Tables("t").Columns.Add("ts", Type.GetType("System.DateTime"))   'add columns
        ds.Tables("t").Columns.Add("val", Type.GetType("System.Decimal"))

        bbTmp(0) = New BBTrace
        bbTmp(0).PlotColor = Color.Blue
        bbTmp(0).LineWeight = 2
    End Sub

    Private Sub BBGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' DrawBorder must run first because the later steps scale against mRectBorder, and
        ' DrawXGrid labels with the minX and maxX that PlotPen just set.
        DrawBorder(e)
        DrawYGrid(e)
        PlotPen(e)
        DrawXGrid(e)
    End Sub

    Private Sub DrawBorder(ByVal e As PaintEventArgs)
        'The plot area inside the borders, which the scales and grids work in
        mRectBorder = New Rectangle(mBorderLeft, mBorderTop, Me.ClientSize.Width - (mBorderLeft + mBorderRight), Me.ClientSize.Height - (mBorderTop + mBorderBottom))
        e.Graphics.DrawRectangle(Pens.Black, mRectBorder)
    End Sub

    Public Sub ClearAll()
        ds.Tables("t").Rows.Clear()
    End Sub

    Public Sub AddPoint(ByVal val As Decimal, ByVal ts As DateTime)
        ' Values go in column order, ts then val; Refresh repaints at once.
        ds.Tables("t").Rows.Add(ts, val)
        Me.Refresh()
    End Sub

    Public Sub SetDispMinutes(ByVal DispMinutes As Integer)
        mDispMins = DispMinutes
    End Sub

    Private Sub PlotPen(ByVal e As PaintEventArgs)
        Dim val As Decimal
        Dim wndPen As New Pen(Color.Blue, 2)
        Dim oldPoint As Point
        Dim newPoint As Point
        Dim x As DataRow()
        Dim LoopCount

        Try
            ' Max and Min throw on an empty table, so the Catch returns and only the border and
            ' grids are drawn.
            maxX = ds.Tables("t").AsEnumerable.Max(Function(w) w.Field(Of Date)("ts"))
            minX = ds.Tables("t").AsEnumerable.Min(Function(w) w.Field(Of Date)("ts"))

            ' For example, with data spanning 5 minutes and mDispMins = 1, minX becomes maxX minus
            ' one minute.
            If DateDiff(Microsoft.VisualBasic.DateInterval.Minute, minX, maxX) > mDispMins Then
                minX = DateAdd(Microsoft.VisualBasic.DateInterval.Minute, -1 * mDispMins, maxX)
            End If

            ' The Y range covers all rows, not just the window.
            maxY = ds.Tables("t").AsEnumerable.Max(Function(w) w.Field(Of Decimal)("val"))
            minY = ds.Tables("t").AsEnumerable.Min(Function(w) w.Field(Of Decimal)("val"))

        Catch ex As Exception
            wndPen.Dispose()
            Return
        End Try

        ' Pads the Y scale by 1 above the highest value and 0.5 below the lowest.
        bbTmp(0).mYScaleMax = maxY + 1
        bbTmp(0).mYScaleMin = minY - 0.5

        mYScaleMax = maxY + 1
        mYScaleMin = minY - 0.5

        LoopCount = 0
        x = ds.Tables("t").Select("ts >= '" & minX & "'")

        For Each r As DataRow In x
            val = r("val")
            ' X comes from the row's index, not its time, so points are evenly spaced: with gx =
            ' 340 and 10 rows, each step is 34 px.
            newPoint = New Point(GrXScale(mRectBorder.Width - (mBorderLeft + mBorderRight), x.Count, LoopCount), GrYScale(mRectBorder.Height - (mBorderTop + mBorderBottom), mYScaleMax, r("val")))

            ' A line is drawn only from the second point on, and only when the pixel position
            ' changed.
            If LoopCount > 0 And oldPoint <> newPoint Then
                e.Graphics.DrawLine(wndPen, oldPoint, newPoint)
            End If

            oldPoint = newPoint
            If mPlotPoints Then
                ' A 4×4 marker centred on the point.
                e.Graphics.DrawRectangle(wndPen, New Rectangle(oldPoint.X - 2, oldPoint.Y - 2, 4, 4))
            End If

            LoopCount += 1
        Next
        wndPen.Dispose()
    End Sub

    Private Function GrXScale(ByVal gx As Decimal, ByVal dxmax As Decimal, ByVal dx As Decimal) As Decimal
        Return gx / dxmax * dx + mRectBorder.Left
    End Function

    Private Function GrYScale(ByVal gy As Decimal, ByVal dymax As Decimal, ByVal dy As Decimal) As Decimal
        Dim m As Decimal
        Dim WndScale As Decimal

        WndScale = mRectBorder.Height / bbTmp(0).YSpan

        Try
            ' Flips the axis because screen Y grows downward. With Top 10, Height 200, YSpan 10
            ' and a minimum of 0, the value 5 maps to 200 − 100 + 10 = 110. If the calculation
            ' throws, 0 is returned.
            m = mRectBorder.Height - (WndScale * (dy - bbTmp(0).mYScaleMin)) + mRectBorder.Top
        Catch ex As Exception

        End Try

        Return m
    End Function

    Private Sub DrawXGrid(ByVal e As PaintEventArgs)
        Dim i
        Dim startpoint As Point, endpoint As Point
        Dim gridSpacing
        Dim wndPen As New Pen(Color.Gray, 1)

        gridSpacing = (Me.ClientSize.Width - (mBorderLeft + mBorderRight)) / mNumXGridLines

        ' Only interior lines are drawn, since the border rectangle already supplies the edges.
        For i = 1 To mNumXGridLines - 1
            startpoint = New Point((i * gridSpacing) + mBorderLeft, Me.ClientSize.Height - mBorderBottom)
            endpoint = New Point((i * gridSpacing) + mBorderLeft, mBorderTop)
            e.Graphics.DrawLine(wndPen, startpoint, endpoint)
        Next
        wndPen.Dispose()

        e.Graphics.DrawString(minX.Date, mScaleFont, mScaleBrush, mBorderLeft, Me.ClientSize.Height - mBorderBottom) 'Add X Label
        ' The time line sits 30 / 3 × 1.75 = 17.5 px above the bottom, under the date, which sits
        ' 30 px above the bottom.
        e.Graphics.DrawString(Format(minX.Hour, "00") & ":" & Format(minX.Minute, "00") & ":" & Format(minX.Second, "00"), mScaleFont, mScaleBrush, mBorderLeft, Me.ClientSize.Height - (mBorderBottom / 3 * 1.75)) 'Add X Label

        e.Graphics.DrawString(maxX.Date, mScaleFont, mScaleBrush, Me.ClientSize.Width - (mBorderLeft * 1.2), Me.ClientSize.Height - mBorderBottom) 'Add X Label
        e.Graphics.DrawString(Format(maxX.Hour, "00") & ":" & Format(maxX.Minute, "00") & ":" & Format(maxX.Second, "00"), mScaleFont, mScaleBrush, Me.ClientSize.Width - (mBorderLeft * 1.2), Me.ClientSize.Height - (mBorderBottom / 3 * 1.75)) 'Add X Label
    End Sub

    Private Sub DrawYGrid(ByVal e As PaintEventArgs)
        Dim i
        Dim startpoint As Point
        Dim endpoint As Point
        Dim gridSpacing
        Dim wndPen As New Pen(Color.Gray, 1)
        Dim ff As Font = New Font("Arial", 8)
        Dim scaleBrush As New SolidBrush(Color.Gray)

        gridSpacing = mRectBorder.Height / mNumYGridLines
        ' Runs inclusive, so both the top and bottom edges get lines. The label at line i is YSpan
        ' / 5 × (5 − i) plus the minimum, so i = 0 at the top shows the highest value.
        For i = 0 To mNumYGridLines
            startpoint = New Point(Me.ClientSize.Width - mBorderRight, (i * gridSpacing) + mBorderTop)
            endpoint = New Point(mBorderLeft, (i * gridSpacing) + mBorderTop)
            e.Graphics.DrawLine(wndPen, startpoint, endpoint)
            ' Half the font height is subtracted so each label is centred vertically on its line.
            e.Graphics.DrawString(((bbTmp(0).YSpan / mNumYGridLines) * (mNumYGridLines - i)) + bbTmp(0).mYScaleMin, mScaleFont, mScaleBrush, mBorderLeft / 6, ((i * gridSpacing) + mBorderTop) - ff.GetHeight(e.Graphics) / 2)
        Next
        wndPen.Dispose() : ff.Dispose() : scaleBrush.Dispose()
    End Sub
End Class
