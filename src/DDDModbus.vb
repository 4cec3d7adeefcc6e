Imports System.Net.Sockets

Public Class DDDModbus
    Private frmCA As frmCommAnal

    'SD32 - needs to be here as we refer to that much in this User Control
    Public Enum SD32
        ''' <summary>
        ''' Members mix register addresses, key values, configuration offsets and mode numbers, and
        ''' values repeat across groups (POLLMB16, DEVBAUD and COMM2QUIET are all 0). Compare a
        ''' value only against its own group.
        ''' </summary>
        QUARORENID = 255  'Byte
        FACTORYKEY = 42043  'Int16
        FACTORYSETRTC = 54321
        ENABLEDEVKEY = 171
        RFCLASSICKEY = 39967

        'MBCONFIGTABLE Registers
        POLLMB16 = 0
        POLLMB32HL = 1
        POLLMB32LH = 2
        POLL4G = 3          'We use these to send a read of Raw, Span, Firmware Version, 4G State, and RSSI
        POLL4G16 = 4        'We use these to send a write of n number of 16 bit values
        POLL4G24 = 5        'We use these to send a write of n number of 24 bit values
        POLL4G32 = 6        'We use these to send a write of n number of 32 bit values
        DISABLED = 32749
        'INPUT Reg Constants
        POLLSCALED = 512  'Int16 the signed scaled value of an A/D Input
        ANINSCALED = 768
        ANINRAW = 800
        'Output Reg Consts
        ANOUT1VAL = 832      'Int16 the value of the first analog output
        'Bit-wise Command Constants
        DIGINIMAGE1 = 840    'Int16 The Digital Input Image Register
        DIGINIMAGE2 = 841    'Int16 The Digital Input Image Register
        RELAYIMAGE = 842     'Int16 The Relay Output Image Register
        RTCYEAR = 843        '8 Bit Day of Year (Since 2000)
        RTUTEMP = 849        'Int16 The RFID Temperature of this unit
        RTUVOLTAGE = 850     'Int16 This unit's voltage
        RTURSSI = 851        'Int16 The Received Signal Stregth of this unit
        TESTREG = 852        'Int16 For testing only
        PERFORM = 858        'Wont let us add to firmware register checklist in 940's
        COMMSTATEGLOBAL = 859  'Int16 The global communications state (0 = no local modbus activity, 1 = MB activity , 65535 = host is up)
        COMMSTATE = 860    'Communications State for local RFID's.  Every HOP the Master counts up this value is cleared when the Master gets a reply
        RTCPRELOAD = 876     '0-59 is valid and used to preload the seconds counter when set.
        FACTORYLOCK = 882    'When set to 21589, all factory set registers can be rest, changes color of SD32 on masters screen
        USERREG = 883        'We use this for a timestamping user interface, like Start Pull 1, or Zero Balanced Flow
        DIGCOMMAND1 = 947    'Bits will write to DigOut or HRF Pulse Set. 
        DIGCOMMAND2 = 948    'Bits will write to DigOut or HRF Pulse Set and Clear. 
        RFSLAVEANALOG = 949  'Int16 Slaves RF Analog that will get pooled by the Master
        RF4GOPTIONS = 957    'bit8 = enable GPRS cloud service
        ANIN = 958           'Maps the analog inputs to modbus (up to 72 in total)
        RELAY1732IMAGE = 1982  'Maps the Relay Values for SD32 Units 17 to 32 (or just 33)
        RELAY33IMAGE = 1983  'Maps Relay 33
        CLOUDSTATE = 1984    'Int16 Stores status of the QuaroRen 4G Cloud Link
        MBRAMSIZE = 1985     'Int16 The size of a locals registers minus the MB Config Register area (Currently less 128)
        'MODBUS REGISTER ALLOCATIONS
        MBCONFIGTABLE = 2000  'If a MB device is connected to COM2 you can configure it thru SD32 with these registers
        ANINDISPRES = 6608  'The amount of stuff after the decimal point when displayed (in hex).  7 = '.0000000' 
        ANOUTSPANTABLE = 6640
        RELSOURCE = 6704  'The Alarm ID block that represents a relays state (Int16)
        CARDCONFIG = 6737  'We stick the Rf Card configuration byte here 0 = slave, 1 = master
        ANINSPANTABLE = 6801
        'Config Registers
        COMM1MODE = 6929     'Int16 sets all Com1 Parameters  0 = quiet (No transmits on RF), 
        COMM1BAUD = 6930     'Int16  if not quiet 
        COMM1ID = 6931       'Int16
        COMM1GAP = 6932      'Int16
        COMM2MODE = 6933     'Int16
        COMM2BAUD = 6934     'Int16
        COMM2ID = 6935       'Int16
        COMM2GAP = 6936      'Int16
        ''' <summary>
        ''' GetSiteName and SetSiteName use this register and the next one, 6938.
        ''' </summary>
        MBSITENAME = 6937    'Int16 Stores the 4 ASCII Chars of the Sites Name
        MBFIRMWARE = 6939    'Int16 The ASCII values of the devices firmware version
        MBSERIALNUM = 6940   'Int32
        MBPOWERTIME = 6941   'Int16 The number of time units (15 secs) the unit has been powered up
        MBCONTRAST = 6942    'Int16 The LCD contrast level
        'We actually write a 5 into this to enable SD32 control for HRF and Fast HRF
        CARDRATE = 6943      'Int16 Stores the rate per second that messages are put on the air
        COMM2HOP = 6944      'Int16 Fixed number of RF bytes per millisecond for packet hop
        COMM2FAILTIME = 6945 'Int16 This allows different lost buffer times based on hop rate
        COMM2RFID = 6946     'Int16 Contains the new QUAROREN RFID value when used to configure other QUAROREN RF devices
        COMMFAILOVERRIDE = 6947 'RF register that hardcodes the number of failures allowed on com1
        FLIPTIME = 6948      'Allows the unit to jump off a time slot after each message
        COMM4ID = 6949       'Int16
        COMM4GAP = 6950      'Int16
        COMM4BAUD = 6951     'Int16
        IN18MODE = 6952      'Decides if MB Inputs 8 to 17 should setup normal (Analog Inputs) or mapped to something else (Digital Inputs, 4G...)
        'Sets 4G card specific config parameters in EEPROM
        RF4GMAP = 7000       'RF Reg 7035 - 7041 holds the 7 alarm id's that represent up to 7 4G Slave Analog Inputs word9020
        SPECCTLTYPE = 8280   'RFID's that are configured as FSK units without a hop counter can use this to set them up as specific INs OUTs 
        SPECSOURCE = 8312    'RFID's that are allowed to be flashed to a node with the same ID with a matching SPECKEY in the programmer.
        SPECTRIPHIGH = 8344  'A byte that causes a trip to occur in a specially configured FSK
        SPECTRIPLOW = 8408   'A byte that clears that trip in the specially configured FSK
        EMODBUSIPEN = 9030   'Enable Modbus over Ethernet
        EMODBUSIP1 = 9031    'IP Address Number 1(255.)
        EMODBUSIP2 = 9032    'IP Address Number 2(255.)
        EMODBUSIP3 = 9033    'IP Address Number 3(255.)
        EMODBUSIP4 = 9034    'IP Address Number 4(255)
        EMODBUSNM1 = 9035    'Netmask Number 1(255.)
        EMODBUSNM2 = 9036    'Netmask Number 2(255.)
        EMODBUSNM3 = 9037    'Netmask Number 3(255.)
        EMODBUSNM4 = 9038    'Netmask Number 4(255)
        EMODBUSIPPORT = 9039  'IP Port
        ECOMMENETID = 9040    'The QuaroRen EnetID
        LOGMAP = 9041  'When the Log setting is enabled this is how you set up what 2000 level register map is logged
        LOGCOUNT = 9049  'How many historical points we should log
        LOGPERIOD = 9050 'How often we should log historical data points (mS)
        EMODBUSGW1 = 9051  'Gateway Number 1
        EMODBUSGW2 = 9052  'Gateway Number 2
        EMODBUSGW3 = 9053  'Gateway Number 3
        EMODBUSGW4 = 9054  'Gateway Number 4
        EMODBUSPDNS1 = 9055
        EMODBUSPDNS2 = 9056
        EMODBUSPDNS3 = 9057
        EMODBUSPDNS4 = 9058
        EMODBUSSDNS1 = 9059
        EMODBUSSDNS2 = 9060
        EMODBUSSDNS3 = 9061
        EMODBUSSDNS4 = 9062
        ECIK = 9063  'Cloud CIK
        ECLOUDPERIOD = 9073  'How often we should send data to the cloud (mS)
        ECLOUDCOUNT = 9074   'How many data points at one time (should be less than 50)
        ECLOUDMAP = 9075     'What is our current mapped real time data to send
        EESIZE = 9088        'Byte 0 Bit 0 = First EEPROM Bank AT25256

        'ProxReq Registers
        QUARORENTYPE = 10000   'Read Only
        READLOGREGSCOUNT = 10001  'Write 0-65 to this register to read out n number of history points
        READLOGREGSFIRST = 10002
        READLOGREGSLAST = 10065  'Last 16 CintStr (32 ASCII Characters) of the sites name.

        'Constant for Configuring DDD Registers
        DEVBAUD = 0   'Baud
        DEVMODID = 1   'Modbus ID
        DEVMODREG = 2  'Modbus Start Register
        DEVMODFUNCTION = 3  'Modbus Function Code (03, 04, ...) This value is in hex
        DEVPREPOLL = 4  'How many pre-poll writes
        DEVPOSTPOLL = 5  'How many post-poll writes
        DEVREGTYPE = 6  '16, 32 LH, 32 HL, Firmware, Counter Pulse,....
        DEVDROPOUT = 7  'What uneffective poll can be thrown out.
        DEVDEFAULTUPPER = 8 'upper 4 bits are an enable to change the value to the lower nibble when a unit has failed.  For flow pots this will be the ZERO value
        DEVDEFAULTLOWER = 9 ' lower 4 bits are the value that is set to the 'First value' when is unit looses communication.
        DEVTXT1 = 10
        DEVTXT2 = 11
        DEVTXT3 = 12
        DEVTXT4 = 13
        DEVMULTIPLIER = 14
        DEVDIVISOR = 15
        DEVSPARE1 = 16
        DEVSPARE2 = 17
        CONFSZ = 18

        LASTDEVICE = 256

        'CONSTANT FOR COMM2 Mode
        COMM2QUIET = 0
        COMM2QUARORENMS = 1
        COMM2QUARORENSM = 2
        COMM2MODBUS = 3
        COMM2QUAROREN4GMS = 4
        COMM2QUAROREN4GSM = 5

    End Enum

    Public Event PortStatus(ByVal strPortStatus As String)

    Public Event SendReceive(ByVal Send As Boolean, ByVal Rec As Boolean)
    Public Event RecComplete(ByVal key As String)
    Public Event PortDisconnected()

    Private WithEvents tmrMsgPump As Timer

    Dim cps As System.IO.Stream
    Dim cModbusRequests As Collection
    Dim cModbusWrites As Collection
    Dim cModbusWriteRegs As Collection

    Dim txbuff() As Byte
    Dim rxbuff() As Byte
    ''' <summary>
    ''' Each send routine sets this before writing, and DataReceived only parses a reply of exactly
    ''' this many bytes. As a Byte it caps a reply at 255 bytes.
    ''' </summary>
    Dim numExpected As Byte
    Dim mBaud As Integer
    Dim mPort As String
    Public UseSocket As Boolean
    Dim netSckClient As TcpClient
    Dim strIPAddress As String   'URL of the RFD to connect to for time sync
    Dim intIPPort As Integer    'Port App to Connect to on RFD so we can sync timers

    ''' <summary>
    ''' This is also each read request's timeout, checked in 500 ms poll steps. It starts at 0,
    ''' which drops every read on the first tick after it is sent.
    ''' </summary>
    Public mModbusTimeout As UInt16       'This allows an external program to set the max length of time to wait for a response before giving up in mS
    Public mModbusID As Byte    'SD32's default ID is 255 but it can be set

    'Returns True if the port is open.
    Public Function IsPortOpen() As Boolean
        If UseSocket Then
            ' TcpClient.Connected reports the state as of the last socket operation; it is not a
            ' live check.
            Return netSckClient.Connected
        Else
            Try
                Return Me.SerialPort1.IsOpen
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    'This reg is in int16 format
    Public Sub SetModbusNewValue(ByVal mbAddress As Integer, ByVal NewValue As Integer)
        Try
            DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("newvalue") = NewValue
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A register that was never read returns "0", and an address outside the table returns "".
    ''' </summary>
    Public Function GetModbusValue(ByVal mbAddress As Integer) As String
        Try
            If IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("value")) Then
                Return "0"
            End If
            Return DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("value")
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' An unread register holds DBNull, which fails the conversion to String. It therefore returns
    ''' "", like an out-of-range address.
    ''' </summary>
    Public Function GetModbusTimeStamp(ByVal mbAddress As Integer) As String
        Try
            Return DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("timestamp")
        Catch ex As Exception
            Return ""
        End Try
    End Function
    'This Function should return the value at the ModbusReg as an Integer
    Public Function GetModbusInt(ByVal mbAddress As Integer) As Integer
        ' Both an unread register and an out-of-range address give 0.
        Try
            If IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("value")) Then
                Return 0
            End If
            Return DataSet1.Tables("ModbusQuaroRen").Rows(mbAddress).Item("value")
        Catch ex As Exception
            Return 0
        End Try
    End Function
    'Return the string that represents the Site Name, if it exists
    Public Function GetSiteName() As String
        ' Each register holds two ASCII characters, high byte first, so 0x4142 (16706) in
        ' MBSITENAME gives "AB". Unread registers give Chr(0) characters.
        Try
            Dim siteName As String = Chr(Int(GetModbusValue(SD32.MBSITENAME) / 256))
            siteName += Chr(GetModbusValue(SD32.MBSITENAME) And 255)
            siteName += Chr(Int(GetModbusValue(SD32.MBSITENAME + 1) / 256))
            siteName += Chr(GetModbusValue(SD32.MBSITENAME + 1) And 255)
            Return siteName
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Only the first four characters are sent. Short names are padded with underscores and spaces
    ''' become underscores, so "AB" goes out as 16706 and 24415 ("AB__").
    ''' </summary>
    Public Sub SetSiteName(ByVal NewSiteName As String)

        'Sets the newvalue at the register
        If NewSiteName = "" Then
            Return
        End If

        NewSiteName = NewSiteName.PadRight(4, "_"c)
        NewSiteName = NewSiteName.Replace(" ", "_")

        ' The newvalue cells are staged before the write is queued because the frame reads them
        ' when it is built.
        SetModbusNewValue(SD32.MBSITENAME, Asc(NewSiteName.Chars(0)) * 256 + Asc(NewSiteName.Chars(1)))
        SetModbusNewValue(SD32.MBSITENAME + 1, Asc(NewSiteName.Chars(2)) * 256 + Asc(NewSiteName.Chars(3)))
        bbAddMBWrites(SD32.MBSITENAME, 2)

    End Sub

    ''' <summary>
    ''' Inputs 1-16 are bits 0-15 of DIGINIMAGE1, and inputs 17-32 are bits 0-15 of DIGINIMAGE2. For
    ''' example, input 18 tests mask 2 in DIGINIMAGE2. An unread image register gives False.
    ''' </summary>
    Public Function GetDigitalInput(ByVal DigIn As Integer) As Boolean
        'Get the Digital Input from the digital or relay input image regs
        Dim regnum As Integer
        Dim TestBit As Integer
        Dim mbval As Integer

        If DigIn <= 16 Then
            regnum = SD32.DIGINIMAGE1
        Else
            regnum = SD32.DIGINIMAGE2
            DigIn -= 16
        End If
        DigIn -= 1
        TestBit = 2 ^ DigIn
        Try
            If Not IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(regnum).Item("value")) Then
                mbval = DataSet1.Tables("ModbusQuaroRen").Rows(regnum).Item("value")
                mbval = mbval And TestBit
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
        Return mbval = TestBit
    End Function

    ''' <summary>
    ''' Relays 1-16 use RELAYIMAGE, 17-32 use RELAY1732IMAGE, and 33 uses bit 0 of RELAY33IMAGE;
    ''' relay 20, for example, tests mask 8. Return Nothing gives False, so any relay reads as off
    ''' while RELAYIMAGE or RELAY1732IMAGE is unread, relay 33 while RELAY33IMAGE is unread, and
    ''' a number outside 1-33.
    ''' </summary>
    Public Function GetRelayOutput(ByVal RelayOut As Integer) As Boolean
        'Get the Relay Output from the Image Registers
        'Return Digital Input CValue True or False
        Dim regnum As Integer
        Dim TestBit As Integer
        Try
            If IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAYIMAGE).Item("value")) Then Return Nothing
        Catch ex As Exception
        End Try
        Try
            If IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAY1732IMAGE).Item("value")) Then Return Nothing
        Catch ex As Exception
        End Try
        If RelayOut <= 16 Then
            RelayOut -= 1
            regnum = DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAYIMAGE).Item("value")
        ElseIf RelayOut <= 32 Then
            RelayOut -= 17
            regnum = DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAY1732IMAGE).Item("value")
        ElseIf RelayOut = 33 Then
            RelayOut = 0
            If IsDBNull(DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAY33IMAGE).Item("value")) Then Return Nothing
            regnum = DataSet1.Tables("ModbusQuaroRen").Rows(SD32.RELAY33IMAGE).Item("value")
        Else
            Return Nothing
        End If
        Try
            TestBit = 2 ^ RelayOut
            regnum = regnum And TestBit
        Catch ex As Exception
            'A lot of reasons to get The Exception
            'We'll get here if the value of the relayout is not colocated in the regnum (1-16,17-32, or 33)
            'We could also get here if we did not come in with the right value
        End Try
        Return (regnum = TestBit)
    End Function

    Public Sub SetIPAddress(ByVal IPAddress As String)
        strIPAddress = IPAddress
    End Sub
    Public Sub SetIPPort(ByVal IPPort As Integer)
        intIPPort = IPPort
    End Sub

    Public Function PortConnect() As Boolean
        Try
            netSckClient.Connect(strIPAddress, intIPPort)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Public Sub PortDisconnect()
        Try
            ' A fresh TcpClient is kept so netSckClient is never Nothing and the next PortConnect
            ' starts unconnected.
            netSckClient.Client.Disconnect(True)
            netSckClient.Close()
            netSckClient = New TcpClient
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' SerialPort refuses a PortName change while the port is open, so it is closed first. Any
    ''' error is swallowed, and the port may be left closed.
    ''' </summary>
    Public Sub SetPort(ByVal name As String)
        Try
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
            SerialPort1.PortName = name
            SerialPort1.Open()
            cps = SerialPort1.BaseStream
        Catch ex As Exception
        End Try

    End Sub
    Public Sub SetBaudRate(ByVal baudrate As Integer)
        Try
            SerialPort1.BaudRate = baudrate
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread, so the reply is handed to the UI
    ''' thread, where the poll timer works on the same queue and table. SendReceive handlers still
    ''' run off the UI thread.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Try

            Dim bytes(SerialPort1.BytesToRead - 1) As Byte
            Dim readbytes As Integer
            Dim availbytes As Integer

            availbytes = SerialPort1.BytesToRead
            RaiseEvent SendReceive(False, True)

            ' Only a reply of exactly numExpected bytes is parsed; a partial one stays buffered
            ' for a later DataReceived. The buffer is then discarded so trailing bytes do not join
            ' the next reply.
            If availbytes = numExpected Then
                readbytes = SerialPort1.Read(bytes, 0, SerialPort1.ReceivedBytesThreshold) 'Retrieve the number of bytes comming in from the serial port
                SerialPort1.DiscardInBuffer()

                Me.BeginInvoke(New MethodInvoker(Sub() GetModbusPacket(bytes)))
            End If

        Catch ex As Exception
            Console.WriteLine(Now & vbTab & "DataReceived Exception: " & ex.Message)
        End Try
    End Sub

    Private Sub GetModbusPacket(ByVal b() As Byte)

        Dim i As Object
        Dim tmpstr As String = ""
        Dim InFlight As cModbusRequest = Nothing
        Dim CurrentModbusRegister As Integer
        Dim modbusregbuff As Integer
        Dim NowTime As DateTime = Now

        'Print to screen the message
        For i = 0 To b.Length - 1
            tmpstr = tmpstr + String.Format("{0:X2} ", b(i))
        Next
        frmCA.PrintRX(tmpstr)

        Try


            For Each CurrentRequest As cModbusRequest In cModbusRequests
                If CurrentRequest.mbStarted = True And CurrentRequest.mbComplete = False Then
                    CurrentModbusRegister = CurrentRequest.mbAddress
                    ' A function 3 reply is ID, function code, byte count, two bytes per register
                    ' and a two-byte CRC, which is 2*n+5 bytes. For example, 3 registers give 11
                    ' bytes, and a reply of any other length is dropped below.
                    modbusregbuff = (2 * CurrentRequest.mbrNumRegs) + 5
                    ' It is completed below once its values are stored; a bad reply leaves it to
                    ' time out in the poll timer.
                    InFlight = CurrentRequest
                    Exit For
                End If
            Next

            ' A reply with no read in flight is printed above and then discarded. This includes a
            ' write echo that arrives when no read has started.
            If InFlight Is Nothing Then
                'We've got some bytes but we don't know who sent them.
                'perhaps we have a bus contention issue
                Exit Sub
            End If

            'Check Modbus ID, FunctionCode and CRC
            i = 0
            ' ReDim's bound is the last index, so rxbuff holds modbusregbuff+1 bytes.
            ReDim rxbuff(modbusregbuff)
            Dim numBytesReceived As Byte = b.Length

            If numBytesReceived = 0 Then
                Exit Sub
            End If

            If numBytesReceived < (modbusregbuff) Then
                Exit Sub
            End If
            If numBytesReceived > (modbusregbuff) Then
                Exit Sub
            End If

            For i = 0 To numBytesReceived - 1
                rxbuff(i) = b(i)
            Next

            'Test the CRC value of the recieving message
            If Not CheckRxCRC(numBytesReceived) Then
                Exit Sub
            End If
            'Now jump the first three bytes::: Modbus ID Function Code and Number of Bytes

            i = 3
            ' rxbuff(2) is the byte count, two bytes per register. Each pair is big-endian and
            ' stored unsigned: 0x01 0x2C gives 300, and 0xFF 0xFE gives 65534.
            numBytesReceived = rxbuff(2)

            Dim tempval As Long

            While numBytesReceived <> 0
                tempval = rxbuff(i)
                tempval = tempval * 256
                i += 1
                tempval += rxbuff(i)
                i += 1
                numBytesReceived -= 2

                ' Registers are stored from the request's start address upward, all with the one
                ' timestamp taken when the packet arrived. Rows are indexed by position, which
                ' equals the register number.
                DataSet1.Tables("ModbusQuaroRen").Rows(CurrentModbusRegister).Item("value") = tempval
                DataSet1.Tables("ModbusQuaroRen").Rows(CurrentModbusRegister).Item("timestamp") = NowTime
                CurrentModbusRegister += 1

            End While

            '*************************
            InFlight.mbComplete = True
            RaiseEvent RecComplete(InFlight.mKey)
            cModbusRequests.Remove(InFlight.mKey)
            '************************

        Catch ex As Exception
        End Try

    End Sub

    Public Function CheckRxCRC(ByVal length As Object) As Boolean

        CheckRxCRC = False
        'check buffer for CRC

        If length < 2 Then
            CheckRxCRC = False
        Else
            Dim i As Object
            Dim j As Object
            Dim lng As Long
            Dim lbyte, hbyte As Byte

            Dim lng2 As Long
            lng = &HFFFF
            ' This is the same CRC-16 as CalcTxCRC. Bytes 0 to length-2 are hashed and the result
            ' is compared with rxbuff(length-1) as the low byte and rxbuff(length) as the high
            ' byte, so rxbuff must have at least length+1 entries.
            For i = 0 To length - 2
                lng2 = rxbuff(i)
                lng = lng Xor lng2

                For j = 0 To 7
                    lng2 = lng
                    lng = lng And &HFFFE
                    lng = lng / 2
                    If ((lng2 And 1) = 1) Then
                        lng = lng Xor &HA001
                    End If
                Next
            Next

            lbyte = lng And &HFF
            lng = lng And &HFF00
            lng = lng / 256
            hbyte = lng And &HFF
            If lbyte = rxbuff(length - 1) And hbyte = rxbuff(length) Then
                CheckRxCRC = True
            End If
        End If

    End Function

    ''' <summary>
    ''' In-flight requests are dropped too. A reply that arrives afterwards finds no started read
    ''' and is discarded.
    ''' </summary>
    Public Sub RequestsClearAll()
        cModbusRequests.Clear()
        cModbusWrites.Clear()
        cModbusWriteRegs.Clear()
    End Sub

    Public Function RequestCount() As Integer
        Return cModbusRequests.Count
    End Function

    Dim KeyR As UInt64
    Dim KeyW As UInt64
    Dim KeyWR As UInt64

    ''' <summary>
    ''' Keys come from a per-instance counter and are used as string keys in the Collection.
    ''' RequestsClearAll does not reset the counter, so keys are not reused.
    ''' </summary>
    Public Function bbAddMBRequest(ByVal start As Integer, ByVal num As Integer, Optional ByVal timeout As Integer = 3000) As String

        Dim rec As New cModbusRequest

        KeyR += 1
        rec.mKey = KeyR
        rec.mbAddress = start
        rec.mbrNumRegs = num

        rec.timeout = mModbusTimeout
        rec.dtTimeAdded = Now
        '*************************
        cModbusRequests.Add(rec, rec.mKey)  'add the object to the collection
        '************************
        RaiseEvent SendReceive(True, Nothing)
        Return rec.mKey 'Return that Key so you can monitor the request status

    End Function

    Public Function WriteCount() As Integer
        Return cModbusWrites.Count + cModbusWriteRegs.Count
    End Function

    ''' <summary>
    ''' The frame reads the register's newvalue when it is sent. If the same register is written
    ''' again before then, both queued writes send the later value.
    ''' </summary>
    Public Sub bbAddMBWrite(ByVal reg As Integer, ByVal val As Integer)

        Dim rec As New cModbusWrite

        KeyW += 1
        rec.mKey = KeyW
        rec.mbAddress = reg
        rec.mVal = val
        rec.timeout = 5

        DataSet1.Tables("ModbusQuaroRen").Rows(reg).Item("newvalue") = val

        rec.dtTimeAdded = Now
        ''*************************
        cModbusWrites.Add(rec, rec.mKey)  'add the object to the collection
        ''*************************
        RaiseEvent SendReceive(True, Nothing)


    End Sub

    ''' <summary>
    ''' Sends the newvalue cells already staged from StartReg onward, so set them first with
    ''' SetModbusNewValue, as SetSiteName does.
    ''' </summary>
    Public Sub bbAddMBWrites(ByVal StartReg As Integer, ByVal NumRegs As Byte)

        Dim rec As New ModbusWriteRegs

        KeyWR += 1
        rec.mKey = KeyWR
        rec.mbAddress = StartReg
        rec.mbrNumRegs = NumRegs
        rec.timeout = 5
        rec.dtTimeAdded = Now
        '************************
        cModbusWriteRegs.Add(rec, rec.mKey)
        '*************************
        RaiseEvent SendReceive(True, Nothing)

    End Sub

    Private Sub SendCmd3(ByVal modbusID As Byte, ByVal addressBegin As Long, ByVal numRegs As Long)
        Dim byt(7) As Byte
        Dim k As Integer
        Dim b As String

        If addressBegin > 65535 Then addressBegin = 65535
        If numRegs > 65535 Then numRegs = 65535

        byt(0) = modbusID
        byt(1) = &H3
        ' Address and count go out big-endian, high byte first, unlike the CRC.
        byt(2) = Int(addressBegin / 256)
        byt(3) = addressBegin And &HFF
        byt(4) = Int(numRegs / 256)
        byt(5) = numRegs And &HFF
        CalcTxCRC(byt, 7)
        ' CType to Byte throws OverflowException above 255, so numRegs must stay at most 125
        ' (2*125+5 = 255). That is also the Modbus limit for a single register read.
        numExpected = CType(2 * numRegs + 5, Byte)
        ' Sends the 8-byte request and arms the receive threshold at the expected reply length,
        ' for example 9 bytes for 2 registers.
        bbWriteBytes(byt, 8, numExpected)
        'Modbus Printing Stuff
        b = ""
        For k = 0 To 7
            b = b + String.Format("{0:X2} ", byt(k))
        Next
        frmCA.PrintMsg("Read")
        frmCA.PrintTX(b)


    End Sub
    Private Sub SendCmd4(ByVal modbusID As Byte, ByVal addressBegin As Long, ByVal numRegs As Long)
        Dim byt(7) As Byte

        If addressBegin > 65535 Then addressBegin = 65535
        If numRegs > 65535 Then numRegs = 65535

        byt(0) = modbusID
        byt(1) = &H4
        byt(2) = Int(addressBegin / 256)
        byt(3) = addressBegin And &HFF
        byt(4) = Int(numRegs / 256)
        byt(5) = numRegs And &HFF
        CalcTxCRC(byt, 7)
        numExpected = CType(2 * numRegs + 5, Byte)
        bbWriteBytes(byt, 8, numExpected)

    End Sub
    ''' <summary>
    ''' Computes the Modbus RTU CRC-16 (start 0xFFFF, polynomial 0xA001) and writes it in place into
    ''' the last two bytes of byteArray.
    ''' </summary>
    Private Sub CalcTxCRC(ByRef byteArray() As Byte, ByVal arraySize As Long)
        Dim i As Object
        Dim j As Object
        Dim lng As Long
        Dim lng2 As Long
        Dim lbyte, hbyte As Byte
        Dim CRCArray(2) As Byte
        '// We may have an old CRC in the last two bytes and we dont want to include those
        lng = &HFFFF
        ' arraySize is the index of the high CRC byte, not the frame length. Bytes 0 to
        ' arraySize-2 are hashed and the CRC lands in arraySize-1 and arraySize, so SendCmd3
        ' passes 7 for its 8-byte frame.
        For i = 0 To arraySize - 2
            lng2 = byteArray(i)
            lng = lng Xor lng2

            For j = 0 To 7
                lng2 = lng
                ' Bit 0 is cleared before the floating-point division so the result is exact and
                ' the assignment back to Long never rounds. The pair acts as a one-bit right
                ' shift, and 0xA001 is the reflected Modbus CRC-16 polynomial.
                lng = lng And &HFFFE
                lng = lng / 2
                If (lng2 And 1) = 1 Then
                    lng = lng Xor &HA001
                End If
            Next
        Next

        lbyte = lng And &HFF
        lng = lng And &HFF00
        lng = lng / 256
        hbyte = lng And &HFF

        ' After the For loop, i holds arraySize-1, one past the last hashed byte, so these two
        ' stores depend on i keeping its exit value. Modbus sends the CRC low byte first.
        byteArray(i) = lbyte
        byteArray(i + 1) = hbyte
    End Sub

    'This subrutine loads up the data table that will contain all the real time Modbus data that we get from a Modbus Device
    Private Sub BuildModbusDataTable()

        'Declares variables.
        Dim RowW As DataRow
        Dim PKArray(0) As DataColumn


        ' Columns added by name only are String columns, so value, timestamp and newvalue hold
        ' text and are converted on every read.
        DataSet1.Tables.Add("ModbusQuaroRen")

        '''''''''''''' Column code for Column ''''''''''''''''''''''''''''''''

        DataSet1.Tables("ModbusQuaroRen").Columns.Add("register")
        DataSet1.Tables("ModbusQuaroRen").Columns("register").Caption = "Modbus Register"
        PKArray(0) = DataSet1.Tables("ModbusQuaroRen").Columns("register")
        DataSet1.Tables("ModbusQuaroRen").PrimaryKey = PKArray


        DataSet1.Tables("ModbusQuaroRen").Columns.Add("value")
        DataSet1.Tables("ModbusQuaroRen").Columns("value").Caption = "Value"

        DataSet1.Tables("ModbusQuaroRen").Columns.Add("timestamp")
        DataSet1.Tables("ModbusQuaroRen").Columns("timestamp").Caption = "Timestamp"

        DataSet1.Tables("ModbusQuaroRen").Columns.Add("newvalue")
        DataSet1.Tables("ModbusQuaroRen").Columns("newvalue").Caption = "New Value"

        '''' Populating a table with a Primary Key.''''

        'This loop creates and adds the rows by incrementing
        'the register number.
        Dim i As Integer
        ' Rows 0 to 12000 are added in order and never removed, so Rows(n) is register n.
        ' Addresses above 12000 throw, and the getters turn that into their empty result.
        For i = 0 To 12000
            RowW = DataSet1.Tables("ModbusQuaroRen").NewRow

            RowW("register") = i

            'Adds the row to the DataTable.
            DataSet1.Tables("ModbusQuaroRen").Rows.Add(RowW)
        Next

    End Sub
    Private Sub DDDModbus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The queues and the register table are created here, not in New, so they are Nothing
        ' until the control's Load event has run.
        cModbusRequests = New Collection
        cModbusWrites = New Collection
        cModbusWriteRegs = New Collection

        BuildModbusDataTable()

        tmrMsgPump = New Timer
        tmrMsgPump.Interval = 400
        tmrMsgPump.Enabled = True
    End Sub

    Private Sub tmrModbusReply_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrModbusReply.Tick
        'Reply has timed out
    End Sub

    Private Sub SerialPort1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SerialPort1.Disposed
        'if this event is getting disposed then we should reopen it
        Console.WriteLine(Now & vbTab & "SerialPort1_Disposed")
        Try
            If Not SerialPort1.IsOpen() Then
                SerialPort1.PortName = "COM1"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SerialPort1.ErrorReceived
        'print to the command line
        Console.WriteLine(Now & vbTab & "SerialPort1_ErrorReceived")
    End Sub

    Private Sub SerialPort1_PinChanged(ByVal sender As Object, ByVal e As System.IO.Ports.SerialPinChangedEventArgs) Handles SerialPort1.PinChanged
        Console.WriteLine(Now & vbTab & "SerialPort1_PinChanged")
    End Sub

    Private Sub tmrMsgPump_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMsgPump.Tick
        Try
            RaiseEvent PortStatus(SerialPort1.PortName & ": " & IIf(SerialPort1.IsOpen, "Open", "Closed") & ", " & SerialPort1.BaudRate)  'Status for the UserControl
        Catch ex As Exception
        End Try

    End Sub

    Private Sub UpdatePortStatus()
        Dim w As Boolean
        Dim r As Boolean

        'Call the subrutine that updates the UI
        Try
            w = SerialPort1.BytesToWrite > 0
            r = SerialPort1.BytesToRead > 0
        Catch ex As Exception

        End Try
        Try
            RaiseEvent SendReceive(w, r)
        Catch ex As Exception

        End Try

    End Sub

    Dim mbCurrentTime As Integer
    ''' <summary>
    ''' Sends at most one write per tick. All single-register writes go before any multi-register
    ''' write, and a multi-register write already in flight holds the single ones back.
    ''' </summary>
    Private Sub PollEngineWrites()
        Dim FoundWriteRegs As Boolean
        Dim FoundSingleWrite As Boolean

        For Each Currentwriter As ModbusWriteRegs In cModbusWriteRegs 'Find out if we are working on one now
            If Currentwriter.mbStarted = True And Currentwriter.mbComplete = False Then
                FoundWriteRegs = True
            End If
        Next

        If FoundWriteRegs = False Then
            For Each CurrentSingleWrite As cModbusWrite In cModbusWrites

                FoundSingleWrite = True
                If CurrentSingleWrite.mbStarted = True And CurrentSingleWrite.mbComplete = False Then
                    mbCurrentTime += tmrPollEngine.Interval
                    ' Writes have a timeout of 5, less than one 500 ms tick, so a write is taken
                    ' as done on the tick after it is sent. Its reply is not checked here.
                    If mbCurrentTime > CurrentSingleWrite.timeout Then
                        '*************************
                        CurrentSingleWrite.mbComplete = True
                        cModbusWrites.Remove(CurrentSingleWrite.mKey)
                        '*************************
                        Exit For
                    Else
                        'Not timed out yet.  Still wait
                        Exit For
                    End If
                ElseIf CurrentSingleWrite.mbStarted = False And CurrentSingleWrite.mbComplete = False Then
                    CurrentSingleWrite.mbStarted = True
                    mbCurrentTime = 0
                    bbMakeCmd16(mModbusID, CurrentSingleWrite.mbAddress, 1)
                    Exit For
                End If
            Next
        End If

        If FoundSingleWrite Then Exit Sub   'we have another write to do so skip writing writeregs or reading

        'Find any write regs that have not been complete
        For Each Currentwriter As ModbusWriteRegs In cModbusWriteRegs
            If Currentwriter.mbStarted = True And Currentwriter.mbComplete = False Then
                mbCurrentTime += tmrPollEngine.Interval
                If mbCurrentTime > Currentwriter.timeout Then
                    'loop around and try the next one.
                    Currentwriter.mbComplete = True
                    cModbusWriteRegs.Remove(Currentwriter.mKey)
                Else
                    'Break as we are still waiting for the write to time-out
                    Exit For
                End If
                'return because we dont want to go any further until
                'this write completes
                Return
            ElseIf Currentwriter.mbStarted = False And Currentwriter.mbComplete = False Then
                Currentwriter.mbStarted = True
                mbCurrentTime = 0
                bbMakeCmd16(mModbusID, Currentwriter.mbAddress, Currentwriter.mbrNumRegs)
                Return
            End If
        Next

    End Sub

    Dim CurrentReqTime As Integer

    Private Sub tmrPollEngine_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPollEngine.Tick
        Dim CurrentRequest As New cModbusRequest

        If cModbusRequests.Count = 0 Then
            PollEngineWrites()
            Exit Sub
        End If

        ' starts the cyclic modbus reads, and directs the writes.
        ' it is called every X seconds with the interval of the timer tmrPollEngine.
        ' We make the polling process change, such that we write at a higher rate than we read.  This allows the uses the try to make the
        ' values change quicker when compared to the time it takes us to poll back and see the result of the
        ' new value.

        ' 1 - assume no write.
        ' bring the next Modbus Read request.
        ' if its not complete, determine if it's taking too long to complete and abort it.
        ' If completed, pick the next.

        For Each CurrentRequest In cModbusRequests

            ' A read in flight holds the queue, and nothing else is sent until its reply arrives
            ' or it times out. This keeps only one frame outstanding at a time.
            If CurrentRequest.mbStarted = True And CurrentRequest.mbComplete = False Then
                ' The timeout is counted in poll intervals, not clock time. With a 1000 ms timeout
                ' and 500 ms ticks, the request is dropped on the third tick after sending (1500 >
                ' 1000).
                CurrentReqTime += tmrPollEngine.Interval
                If CurrentReqTime > CurrentRequest.timeout Then
                    CurrentRequest.mbComplete = True
                    cModbusRequests.Remove(CurrentRequest.mKey)
                    Exit For
                Else
                    Exit For
                End If

            ElseIf CurrentRequest.mbStarted = False And CurrentRequest.mbComplete = False Then

                ' Writes take priority. While any write is queued, the next read is not started
                ' and a write goes out instead.
                If cModbusWrites.Count = 0 And cModbusWriteRegs.Count = 0 Then
                    CurrentRequest.mbStarted = True
                    CurrentReqTime = 0
                    SendCmd3(mModbusID, CurrentRequest.mbAddress, CurrentRequest.mbrNumRegs)
                Else
                    PollEngineWrites()
                End If
                Return
            End If
        Next

    End Sub
    'Show the CommAnal Form
    Public Sub ShowCommAnal()
        Try
            frmCA.Show()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Console.WriteLine(Now & vbTab & "DDDModbus.New()")

        frmCA = New frmCommAnal
        netSckClient = New TcpClient

    End Sub

    'This takes the Start Modbus Register and the Number of registers we want and puts together a command to write those registers
    Public Sub bbMakeCmd16(ByVal modbusID As Byte, ByVal StartReg As Integer, ByVal NumRegs As Integer)
        ' This is bigger than any frame built here; it is trimmed to the actual length below.
        ReDim txbuff(250)
        'These are variables used to construct the command to update all the registers that need to be written to
        Dim i As Object
        Dim tempreg As Integer = StartReg  'we'll used NumRegs up when we keep track of how many we are doing
        Dim tempNumRegs As Integer = NumRegs
        'this integer should be bigger than the UInt16 because we need to deal with neg numbers
        Dim tempRegVal As Long
        Dim tempbyte As Byte
        Dim j As Short
        Dim TxString As String
        Try

            Console.WriteLine("bbMakeCmd16(" & StartReg & ", " & NumRegs & ")")

            i = 7

            txbuff(0) = modbusID
            txbuff(1) = 16
            ' A function 16 reply echoes ID, function code, start address and count, plus the CRC.
            ' That makes it 8 bytes whatever the number of registers.
            numExpected = 8
            txbuff(2) = Int(StartReg / 256)
            txbuff(3) = StartReg And 255
            txbuff(4) = Int(NumRegs / 256)
            txbuff(5) = NumRegs And 255
            ' This is the count of data bytes that follow, two per register, and it must fit in a
            ' byte.
            txbuff(6) = NumRegs * 2
            ' An Integer used as the condition loops while it is non-zero, once per register.
            While tempNumRegs
                Try
                    If DataSet1.Tables("ModbusQuaroRen").Rows(tempreg).Item("newvalue") = -1 Then
                        Console.WriteLine("we r here")
                    End If
                    ' The value sent is whatever newvalue holds now, not what it held when the
                    ' write was queued. Any failure reading it, including an unset (DBNull) cell,
                    ' sends 0.
                    tempRegVal = DataSet1.Tables("ModbusQuaroRen").Rows(tempreg).Item("newvalue")
                Catch
                    tempRegVal = 0
                End Try
                ' Negative values go out as their 16-bit two's complement, so -2 is FF FE.
                If tempRegVal < 0 Then tempRegVal = tempRegVal And &HFFFF
                ' Values above 65535 are clamped, so 70000 goes out as FF FF.
                If tempRegVal > UInt16.MaxValue Then
                    tempRegVal = UInt16.MaxValue
                End If
                ' Each register goes out high byte first, so 0x1234 is written as 12 34.
                tempbyte = tempRegVal And 255
                txbuff(i + 1) = tempbyte
                tempRegVal = Int(tempRegVal / 256)
                txbuff(i) = tempRegVal
                tempreg += 1
                tempNumRegs -= 1
                i += 2
            End While
            ' The net change is +1. The loop leaves i just past the data, and this makes i the
            ' index of the high CRC byte. For 2 registers i ends at 11 and becomes 12, giving a
            ' 13-byte frame with the CRC in bytes 11 and 12.
            i -= 1
            i += 2
            ReDim Preserve txbuff(i)
            CalcTxCRC(txbuff, i)
            ' i+1 is the frame length. 8 is the reply length, used as the serial threshold or as
            ' the socket read size.
            bbWriteBytes(txbuff, i + 1, 8)
            'Modbus Printing Stuff
            Try
                j = i
                TxString = ""
                For k As Short = 0 To j
                    TxString = TxString + String.Format("{0:X2} ", txbuff(k))
                Next
                frmCA.PrintMsg("Write")
                frmCA.PrintTX(TxString)

            Catch ex As Exception
            End Try
        Catch

            'Throws an exception once SD32 is unplugged
        End Try
    End Sub

    ''' <summary>
    ''' Frames sent over TCP are the same CRC-checked RTU frames as on the serial line; no Modbus
    ''' TCP header is added.
    ''' </summary>
    Private Sub bbWriteBytes(ByVal txBuf() As Byte, ByVal BytesToSend As Integer, ByVal BytesToReceive As Integer)
        If Not UseSocket Then
            Try
                If Not SerialPort1.IsOpen Then
                    SerialPort1.Open()
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            Try
                ' Stale input is dropped before sending so it is not counted toward the reply. The
                ' threshold makes DataReceived fire once the expected reply length has arrived.
                SerialPort1.DiscardInBuffer()
                SerialPort1.ReceivedBytesThreshold = BytesToReceive
                SerialPort1.Write(txBuf, 0, BytesToSend)
            Catch ex As Exception
            End Try
        Else
            Try
                If Not netSckClient.Connected Then
                    ' PortConnect shows a message box on failure, so while the host is unreachable
                    ' every frame sent raises one.
                    PortConnect()
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            Try
                Dim netStream As NetworkStream
                netStream = netSckClient.GetStream
                netStream.Write(txBuf, 0, BytesToSend)
                ' This blocks the caller until the reply arrives or mModbusTimeout runs out. When
                ' called from the poll timer, that caller is the UI thread.
                bbReadSocket(BytesToReceive)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub bbReadSocket(ByVal numBytesToRead As Integer)
        Dim replyBuffer(numBytesToRead - 1) As Byte
        Dim succeeded As Boolean
        Dim bytesAvailable As Integer

        Dim StartTime As DateTime = Now
        ' Peek leaves the bytes in the socket until the whole reply is there, and then the second
        ' Receive takes them. With mModbusTimeout at 0 the loop never runs and no reply is read.
        Do While (Now - StartTime).TotalMilliseconds < Me.mModbusTimeout
            Console.WriteLine((Now - StartTime).TotalMilliseconds)
            Threading.Thread.Sleep(50)
            ' Receive blocks until some data arrives or ReceiveTimeout passes. A timeout throws
            ' and ends the read in bbWriteBytes's Catch.
            netSckClient.ReceiveTimeout = mModbusTimeout
            bytesAvailable = netSckClient.Client.Receive(replyBuffer, numBytesToRead, SocketFlags.Peek)
            If bytesAvailable = numBytesToRead Then
                RaiseEvent SendReceive(False, True)
                bytesAvailable = netSckClient.Client.Receive(replyBuffer, numBytesToRead, SocketFlags.None)
                GetModbusPacket(replyBuffer)
                succeeded = True
                Exit Do
            End If
        Loop
    End Sub
End Class
