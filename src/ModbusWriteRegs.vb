' Record for a Modbus register write: address, register count (a Byte, so 0–255), progress flags,
' time added and timeout.
Option Strict On
Option Explicit On

Public Class ModbusWriteRegs
    Public mKey As String
    Public mbAddress As Integer
    Public mbrNumRegs As Byte
    Public mbStarted As Boolean
    Public mbComplete As Boolean
    Public dtTimeAdded As DateTime
    Public timeout As Integer
End Class
