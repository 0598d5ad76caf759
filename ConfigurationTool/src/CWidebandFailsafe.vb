' Represents one USB HID wideband failsafe unit behind the IDevice interface. It tracks connection
' state, keeps the latest decoded structures in public fields and sends them back as HID reports.
' Incoming reports go from the CHIDDevice into SDRxMessages, whose MessageReceived event reaches
' PiHandleMessageReceived; that handler stores the structure in its matching field and then
' re-raises the event. Outgoing data goes the other way: Write picks a public structure by message
' ID, PiRawSerialize flattens it to its marshalled bytes, and PiPacketize splits those bytes into
' numbered reports that are written in order. The constructor sizes the structure arrays and
' message buffers before any traffic arrives.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices

Public Class CWidebandFailsafe
    Implements IDevice

    Private Event StatusChanged() Implements IDevice.StatusChanged
    Private Event MessageReceived(ByVal MessageID As System.Enum, ByVal oMessage As Object) Implements IDevice.MessageReceived

    'Hardware attributes
    Public Shared ReadOnly VID As UInt16 = 9297
    Public Shared ReadOnly PID As UInt16 = 7680
    Public Shared ReadOnly DefinedDeviceType As CCommsManager.DeviceTypes = CCommsManager.DeviceTypes.WidebandFailsafe

    'Device specific attributes
    Friend Const NUMBEROFLOGGEDDATAPOINTS As Integer = 16
    ''' <summary>
    ''' There are 11 limit breakpoints, but the slope and intercept arrays in
    ''' sDeviceConfigurationData hold one fewer entry, 10. PiInitializeStructs uses the literal 10
    ''' for those arrays, so it must change if this value changes.
    ''' </summary>
    Friend Const NUMBEROFLIMITBREAKPOINTS As Integer = 11
    Friend Const ALARMRESETDISABLEVALUE As Integer = 99
    Friend Const NUMBEROFLEDS As Integer = 26

    ''' <summary>
    ''' The colour presets are four-byte arrays typed As Object, so callers must cast them back to
    ''' Byte() before they index into them.
    ''' </summary>
    Public Shared ReadOnly RGB_RED As Object = New Byte() {100, 0, 0, 10}
    Public Shared ReadOnly RGB_GMTEAL As Object = New Byte() {0, 126, 43, 20}
    Public Shared ReadOnly RGB_CIVICWHITE As Object = New Byte() {80, 110, 80, 20}
    Public Shared ReadOnly RGB_FORDGREEN As Object = New Byte() {12, 33, 3, 8}
    Public Shared ReadOnly RGB_BLUE As Object = New Byte() {0, 15, 100, 15}
    Public Shared ReadOnly RGB_ORANGE As Object = New Byte() {126, 10, 0, 20}
    Public Shared ReadOnly RGB_DODGEWHITE As Object = New Byte() {126, 90, 75, 20}

    'Individual device attributes
    Private m_Name As String = "Wideband Failsafe Device"
    Private m_Version As String
    Private m_DeviceType As CCommsManager.DeviceTypes = CCommsManager.DeviceTypes.WidebandFailsafe
    Private m_Connected As Boolean = False

    ''' <summary>
    ''' Created with the class VID and PID. The constructor attaches its removal, data and
    ''' connection events, so it is the only source of connection changes besides Connect and
    ''' Disconnect.
    ''' </summary>
    Private m_HIDUSB As New CHIDDevice(VID, PID)
    ''' <summary>
    ''' WithEvents lets the Handles clause on PiHandleMessageReceived follow whatever object is
    ''' assigned through the RxMessages property. A replacement object does not get its buffers
    ''' sized by PiInitializeBuffers.
    ''' </summary>
    Private WithEvents m_TxMessages As New SDTxMessages
    Private WithEvents m_RxMessages As New SDRxMessages
    Private m_DataLog As New CDataLog

    ''' <summary>
    ''' These four public structures are overwritten wholesale when a matching message arrives.
    ''' Write serializes whatever they hold at the moment it is called.
    ''' </summary>
    Public PeriodicData As New sPeriodicData
    Public LoggedData As New sLoggedData
    Public DeviceConfigurationData As New sDeviceConfigurationData
    Public GaugeConfigurationData As New sGaugeConfigurationData

    ''' <summary>
    ''' The arrays and buffers are sized before the HID events are attached, so no incoming report
    ''' can reach an unsized buffer.
    ''' </summary>
    Public Sub New()
        Me.PiInitializeStructs()
        Me.PiInitializeBuffers()

        If (Me.m_HIDUSB IsNot Nothing) Then
            AddHandler Me.m_HIDUSB.PiDeviceRemoved, AddressOf Me.PiHandleDeviceRemoved
            AddHandler Me.m_HIDUSB.PiDataReceived, AddressOf Me.PiHandleDataReceived
            AddHandler Me.m_HIDUSB.PiDeviceConnected, AddressOf Me.PiHandleDeviceConnected
        End If
    End Sub

    Private Sub PiInitializeStructs()
        ' Each array is sized to the SizeConst of its ByValArray field, so marshalling sees an
        ' array of the declared length. That gives 16 logged point pairs.
        ReDim Me.LoggedData.PointPairs(NUMBEROFLOGGEDDATAPOINTS - 1)
        ReDim Me.DeviceConfigurationData.LowerLimit(NUMBEROFLIMITBREAKPOINTS - 1)
        ReDim Me.DeviceConfigurationData.UpperLimit(NUMBEROFLIMITBREAKPOINTS - 1)
        ReDim Me.DeviceConfigurationData.BreakpointsPSIg_InHg(NUMBEROFLIMITBREAKPOINTS - 1)
        ReDim Me.DeviceConfigurationData.BreakpointsBAR(NUMBEROFLIMITBREAKPOINTS - 1)
        ReDim Me.DeviceConfigurationData.BreakpointsVACInHg(NUMBEROFLIMITBREAKPOINTS - 1)
        ReDim Me.DeviceConfigurationData.BreakpointsVACBar(NUMBEROFLIMITBREAKPOINTS - 1)
        ' A length of 10 matches the NUMBEROFLIMITBREAKPOINTS - 1 SizeConst on the slope and
        ' intercept fields.
        ReDim Me.DeviceConfigurationData.UpperLimitSlope(10 - 1)
        ReDim Me.DeviceConfigurationData.UpperLimitIntercept(10 - 1)
        ReDim Me.DeviceConfigurationData.LowerLimitSlope(10 - 1)
        ReDim Me.DeviceConfigurationData.LowerLimitIntercept(10 - 1)
    End Sub

    Private Sub PiInitializeBuffers()
        ' Each buffer is as long as the packed, marshalled size of its structure. For example,
        ' sPeriodicData is 4+4+4+4+2+4+4+2+2+1+1+1 = 33 bytes with Pack 1.
        ReDim Me.m_RxMessages.m_PeriodicDataBuffer(Marshal.SizeOf(Me.PeriodicData) - 1)
        ReDim Me.m_RxMessages.m_LoggedDataBuffer(Marshal.SizeOf(Me.LoggedData) - 1)
        ReDim Me.m_RxMessages.m_DeviceConfigurationDataBuffer(Marshal.SizeOf(Me.DeviceConfigurationData) - 1)
        ReDim Me.m_RxMessages.m_GaugeConfigurationDataBuffer(Marshal.SizeOf(Me.GaugeConfigurationData) - 1)

        ' Only the receive side gets a periodic-data buffer, because Write has no case that sends
        ' PeriodicData.
        ReDim Me.m_TxMessages.m_LoggedDataBuffer(Marshal.SizeOf(Me.LoggedData) - 1)
        ReDim Me.m_TxMessages.m_DeviceConfigurationDataBuffer(Marshal.SizeOf(Me.DeviceConfigurationData) - 1)
        ReDim Me.m_TxMessages.m_GaugeConfigurationDataBuffer(Marshal.SizeOf(Me.GaugeConfigurationData) - 1)
    End Sub

#Region "Properties"
    Public ReadOnly Property DataLog() As CDataLog
        Get
            Return Me.m_DataLog
        End Get
    End Property

    Public ReadOnly Property DeviceType() As System.Enum Implements IDevice.DeviceType
        Get
            Return DefinedDeviceType
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements IDevice.Name
        Get
            Return m_Name
        End Get
    End Property

    Public ReadOnly Property Version() As String Implements IDevice.Version
        Get
            Return m_Version
        End Get
    End Property

    Public ReadOnly Property IsConnected() As Boolean Implements IDevice.IsConnected
        Get
            Return m_Connected
        End Get
    End Property

    Public Property TxMessages() As SDTxMessages Implements IDevice.TxMessages
        Get
            Return m_TxMessages
        End Get
        Set(ByVal value As SDTxMessages)
            m_TxMessages = value
        End Set
    End Property

    Public Property RxMessages() As SDRxMessages Implements IDevice.RxMessages
        Get
            Return m_RxMessages
        End Get
        Set(ByVal value As SDRxMessages)
            m_RxMessages = value
        End Set
    End Property
#End Region

#Region "RX Processing"
    Private Sub PiHandleMessageReceived(ByVal MessageID As System.Enum, ByVal oMessage As Object) Handles m_RxMessages.MessageReceived
        ' MessageID arrives as System.Enum, so it is compared by its integer value against the
        ' receive IDs. An ID with no case here is still forwarded unchanged.
        Select Case Convert.ToInt32(MessageID)
            Case SDRxMessages.eRxMessageID.DeviceConfigurationData
                Me.DeviceConfigurationData = CType(oMessage, sDeviceConfigurationData)

            Case SDRxMessages.eRxMessageID.LoggedData
                Me.LoggedData = CType(oMessage, sLoggedData)

            Case SDRxMessages.eRxMessageID.PeriodicData
                Me.PeriodicData = CType(oMessage, sPeriodicData)

            Case SDRxMessages.eRxMessageID.GaugeConfigurationData
                Me.GaugeConfigurationData = CType(oMessage, sGaugeConfigurationData)
        End Select

        ' The event is raised after the field is updated, so listeners that read the public
        ' structures see the new values.
        RaiseEvent MessageReceived(MessageID, oMessage)
    End Sub
#End Region

#Region "Connection"
    ''' <summary>
    ''' Connects to a specific device.
    ''' </summary>
    ''' <remarks>True is returned if a connection was previously established or a connection was established.</remarks>
    Private Function Connect() As Boolean Implements IDevice.Connect
        Try
            ' The HID connect runs first, and local state is then synced to its result.
            ' StatusChanged fires only when m_Connected actually flips, so repeated calls while
            ' connected raise nothing.
            Me.m_HIDUSB.Connect()

            If (Me.m_HIDUSB.IsConnected) Then
                If Not (Me.m_Connected) Then
                    Me.m_Connected = True
                    RaiseEvent StatusChanged()
                End If
            Else
                If (Me.m_Connected) Then
                    Me.m_Connected = False
                    RaiseEvent StatusChanged()
                End If
            End If
            Return Me.m_Connected
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Disconnects from a previously connected device.
    ''' </summary>
    Private Sub Disconnect() Implements IDevice.Disconnect
        ' Disconnect only clears the local flag and raises StatusChanged if it was set, through
        ' the same path as a hardware removal. It makes no call on m_HIDUSB.
        Me.PiHandleDeviceRemoved()
    End Sub

    Private Sub PiHandleDeviceRemoved()
        If (Me.m_Connected) Then
            Me.m_Connected = False
            RaiseEvent StatusChanged()
        Else
            Me.m_Connected = False
        End If
    End Sub

    Private Sub PiHandleDeviceConnected()
        ' StatusChanged is raised only on a change from disconnected to connected, so duplicate
        ' connection notifications stay silent.
        If Not (Me.m_Connected) Then
            Me.m_Connected = True
            RaiseEvent StatusChanged()
        Else
            Me.m_Connected = True
        End If
    End Sub

    Private Sub PiHandleDataReceived(ByVal HIDPacket() As Byte)
        ' Each raw HID report is handed to SDRxMessages, which raises MessageReceived when it
        ' decodes a message.
        Me.m_RxMessages.ProcessRxData(HIDPacket)
    End Sub
#End Region

#Region "Packetize"
    Private Function PiRawSerialize(ByVal anything As Object) As Byte()
        ' Marshal.SizeOf uses the marshalled layout, so ByValArray fields count at their SizeConst
        ' length whatever the managed array holds.
        Dim rawsize As Integer = Marshal.SizeOf(anything)
        Dim rawdata As IntPtr = Marshal.AllocHGlobal(rawsize)

        ' The unmanaged block is freshly allocated, so False skips freeing any previous contents.
        ' The block is copied into a managed array and freed before the method returns.
        Marshal.StructureToPtr(anything, rawdata, False)
        Dim rawdatabytes(rawsize - 1) As Byte
        Marshal.Copy(rawdata, rawdatabytes, 0, rawsize)
        Marshal.FreeHGlobal(rawdata)

        Return rawdatabytes
    End Function

    Private Function PiPacketize(ByVal RawDataBytes() As Byte, ByVal MessageID As SDTxMessages.eTxMessageID) As Byte()()

        Dim ByteCount As Integer = 0
        Dim NumberOfPackets As Integer
        ' The packet count is the ceiling of the payload length over the data bytes per packet.
        ' For example, a 130-byte payload with 60 data bytes per packet gives PacketsNeeded 2 and
        ' Remainder 10, so three packets. An exact multiple adds no extra packet.
        Dim PacketsNeeded As Integer = RawDataBytes.Length \ CHIDDevice.HID_NUM_DATA_BYTES
        Dim Remainder As Integer = RawDataBytes.Length Mod CHIDDevice.HID_NUM_DATA_BYTES

        If (Remainder > 0) Then
            NumberOfPackets = (PacketsNeeded + 1)
        Else
            NumberOfPackets = PacketsNeeded
        End If

        Dim Packets(NumberOfPackets - 1)() As Byte
        For i As Integer = 0 To (NumberOfPackets - 1)
            ' New byte arrays are zero-filled, so any unused tail of the last packet is sent as
            ' zeros.
            ReDim Packets(i)(CHIDDevice.HID_TOTAL_BYTES - 1)
        Next

        For i As Integer = 0 To Packets.GetUpperBound(0)
            ' Every packet carries the message ID, its 1-based number and the total count. CByte
            ' throws OverflowException if the count passes 255.
            Packets(i)(CHIDDevice.HID_IDX_MESSAGEID) = CByte(MessageID)
            Packets(i)(CHIDDevice.HID_IDX_PACKETNUMBER) = CByte(i + 1)
            Packets(i)(CHIDDevice.HID_IDX_PACKETCOUNT) = CByte(NumberOfPackets)

            For k As Integer = CHIDDevice.HID_IDX_DATASTART To CHIDDevice.HID_TOTAL_BYTES - 1
                ' ByteCount runs across all packets, so each payload byte lands in exactly one
                ' packet in order. The inner loop stops early once the payload is used up.
                If (ByteCount <= RawDataBytes.GetUpperBound(0)) Then
                    Packets(i)(k) = RawDataBytes(ByteCount)
                    ByteCount += 1
                Else
                    Exit For
                End If
            Next
        Next

        Return Packets
    End Function
#End Region

#Region "Structures"
    ''' <summary>
    ''' Pack 1 removes padding, so the byte stream follows field order exactly and matches the
    ''' buffer sizes computed from Marshal.SizeOf.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure sLoggedData
        ''' <summary>
        ''' Sixteen PointPair entries of 16 bytes each make this structure 256 bytes when
        ''' marshalled.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=NUMBEROFLOGGEDDATAPOINTS)> _
        Public PointPairs() As PointPair
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure sPeriodicData
        Public Pressure_PSIg_InHg As Single
        Public Pressure_BAR As Single
        Public AFR As Single
        Public Lambda As Single
        Public RPM As UInt16
        Public AlarmPressure As Single
        Public AlarmAFR As Single
        Public AlarmRPM As UInt16
        Public PointsLogged As UInt16
        Public SystemStatus As Byte         '0 = Offline; 1 = Ready; 2 = Alarm
        Public AlarmSource As Byte
        Public AuxState As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure sDeviceConfigurationData
        ''' <summary>
        ''' Packed size is 2 + 6×11×4 + 4×10×4 + 7 = 433 bytes, which is what PiRawSerialize
        ''' produces for a DeviceConfigurationData write.
        ''' </summary>
        Public MajorVersion As Byte
        Public MinorVersion As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public UpperLimit() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public LowerLimit() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public BreakpointsPSIg_InHg() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public BreakpointsBAR() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public BreakpointsVACInHg() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS))> Public BreakpointsVACBar() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS - 1))> Public UpperLimitSlope() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS - 1))> Public UpperLimitIntercept() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS - 1))> Public LowerLimitSlope() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=(NUMBEROFLIMITBREAKPOINTS - 1))> Public LowerLimitIntercept() As Single

        Public GuardTime As UInt16
        Public LSInvert As Byte
        Public AlarmResetTime As Byte
        Public RPMPulsesPerRev As Byte
        Public PressureMode As Byte
        Public AFRMode As Byte

    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure sGaugeConfigurationData
        ''' <summary>
        ''' Packed size is 5 + 26 + 5 = 36 bytes, with one byte per bar-graph LED.
        ''' </summary>
        Public BarGraphChanged As Byte
        Public PreRedEnable As Byte
        Public PreOrgEnable As Byte
        Public PostRedEnable As Byte
        Public postOrgEnable As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=NUMBEROFLEDS)> Public BarGraphLED() As Byte
        Public DimmerInvert As Byte
        Public AlarmFlashType As Byte
        Public AlarmFlashSpeed As Byte
        Public DisplayOption As Byte
        Public BarGraphOption As Byte
    End Structure

    ''' <summary>
    ''' This structure has no StructLayout attribute, so it uses default sequential layout; its
    ''' fields still fall on natural boundaries and total 16 bytes.
    ''' </summary>
    Public Structure PointPair
        Public Lambda As Single
        Public Pressure As Single
        Public RevPerMinute As UInt16
        Public AlarmTimerFlags As UInt16
        Public ResetTimerFlags As UInt16
        Public UEGOStatus As Byte
        Public DisplayMode As Byte
    End Structure
#End Region

#Region "Enumerations"
    Public Enum eSystemStatus
        Offline = 0
        Ready
        Alarm
    End Enum

    Public Enum eAFRMode
        AFR = 0
        Lambda = 1
    End Enum

    Public Enum eGaugeMaxPressure
        FACEPLATE_500 = 0
        FACEPLATE_1000
    End Enum

    Public Enum eIDCPolarity
        Negative = 0
        Positive
        AutoDetect
    End Enum

    Public Enum eAlarmSource
        NoAlarm = 0
        LowPressure
        HighPressure
        UEGOSensor
        AlarmTest
    End Enum
#End Region

#Region "Methods"
    ''' <summary>
    ''' Sets the version string of the device
    ''' </summary>
    Public Sub SetVersion(ByVal strVersion As String)
        ' Setting the version raises StatusChanged so listeners can refresh, even if the string is
        ' unchanged.
        Me.m_Version = strVersion
        RaiseEvent StatusChanged()
    End Sub

    ''' <summary>
    ''' Writes the requested message to the device
    ''' </summary>
    Public Sub Write(ByVal MessageID As System.Enum) Implements IDevice.Write
        Try
            Dim Packets()() As Byte
            Dim RawDataBytes() As Byte
            Dim o As Object = Nothing
            ' The caller's enum is mapped by integer value onto the transmit IDs, so an ID from
            ' another enum with the same number selects the same message.
            Dim eID As SDTxMessages.eTxMessageID = CType(Convert.ToInt32(MessageID), SDTxMessages.eTxMessageID)

            Select Case eID
                Case SDTxMessages.eTxMessageID.DeviceConfigurationData
                    o = Me.DeviceConfigurationData

                Case SDTxMessages.eTxMessageID.LoggedData
                    o = Me.LoggedData

                Case SDTxMessages.eTxMessageID.GaugeConfigurationData
                    o = Me.GaugeConfigurationData

                Case Else
                    o = Nothing
            End Select

            If (o Is Nothing) Then
                ' Messages without a payload, such as requests, are sent as a single one-byte zero
                ' payload, so exactly one packet still carries the ID.
                ReDim RawDataBytes(0)
                Packets = Me.PiPacketize(RawDataBytes, eID)
            Else
                Packets = Me.PiPacketize(Me.PiRawSerialize(o), eID)
            End If

            ' Packets are written in ascending packet-number order. Any exception, including from
            ' packetizing, ends the send at that point and is swallowed here.
            For i As Integer = 0 To Packets.GetUpperBound(0)
                Me.m_HIDUSB.WriteReport(Packets(i))
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
