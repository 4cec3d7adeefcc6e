' Holds the display settings for one plotted trace: its name, axis and graph numbers, Y-scale
' bounds, cursor value, color and line weight.
Option Strict On
Option Explicit On

Public Class BBTrace
    Public Name As String
    Public AxisNum As Integer
    Public GraphNum As Integer
    Public mYScaleMax As UInteger = 50000
    Public mYScaleMin As UInteger
    Public CursorValue As Decimal
    Private mYSpan As UInteger
    ''' <summary>
    ''' Computed fresh from the current bounds on each call, so with the defaults it gives 50000 - 0
    ''' = 50000; mYScaleMin must not exceed mYScaleMax, or the unsigned subtraction throws
    ''' OverflowException.
    ''' </summary>
    Public Function YSpan() As UInteger
        Return mYScaleMax - mYScaleMin
    End Function
    Private mColor As Color
    Private mLineWeight As Single
    Public Property PlotColor() As Color
        Get
            Return mColor
        End Get
        Set(ByVal Value As Color)
            mColor = Value
        End Set
    End Property
    Public Property LineWeight() As Single
        Get
            Return mLineWeight
        End Get
        Set(ByVal Value As Single)
            mLineWeight = Value
        End Set
    End Property
End Class
