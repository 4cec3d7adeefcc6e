' Record for a single-value Modbus write: address, value, started and complete flags, time added
' and timeout.
Option Strict On
Option Explicit On
Public Class cModbusWrite
    Public mKey As String
    Public mbAddress As Integer
    Public mVal As Integer
    Public mbStarted As Boolean
    Public mbComplete As Boolean
    Public dtTimeAdded As DateTime
    Public timeout As Integer
End Class
