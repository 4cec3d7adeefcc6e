' Record for a Modbus request: address, register count, started and complete flags, time added,
' timeout, and whether it repeats.
Option Strict On
Option Explicit On

Public Class cModbusRequest
    Public mKey As String
    Public mbAddress As Integer
    Public mbrNumRegs As Integer
    Public mbStarted As Boolean
    Public mbComplete As Boolean
    Public dtTimeAdded As DateTime
    Public timeout As Integer
    Public blnRepeat As Boolean
End Class
