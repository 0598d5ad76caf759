Imports System.Reflection

''' <summary>
''' CWidebandFailsafe's packets and SDRxMessages' reassembly of them.
''' </summary>
Public Class MessageTests

    ''' <summary>
    ''' Finds the named non-public instance method on CWidebandFailsafe by reflection and calls it
    ''' with args, so the tests can reach the private serialize and packetize steps.
    ''' </summary>
    Private Shared Function Invoke(ByVal failsafe As CWidebandFailsafe, ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(CWidebandFailsafe).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(failsafe, args)
    End Function

    ''' <summary>
    ''' Runs the same two steps a send would, in order: serialize the configuration to raw bytes,
    ''' then split those bytes into packets tagged with id.
    ''' </summary>
    Private Shared Function Packets(ByVal failsafe As CWidebandFailsafe, ByVal id As SDTxMessages.eTxMessageID) As Byte()()
        Dim raw As Byte() = CType(Invoke(failsafe, "PiRawSerialize", failsafe.DeviceConfigurationData), Byte())
        Return CType(Invoke(failsafe, "PiPacketize", raw, id), Byte()())
    End Function

    ''' <summary>
    ''' Each raised message is appended to received, so a test can count the messages and inspect
    ''' them.
    ''' </summary>
    Private Shared Function Receiver(ByVal received As List(Of Object)) As SDRxMessages
        Dim rx As New SDRxMessages
        ' The configuration buffer holds 433 bytes. At 61 payload bytes per 64-byte packet, that
        ' is 7 full packets (427 bytes) plus 6 bytes in an eighth.
        ReDim rx.m_DeviceConfigurationDataBuffer(433 - 1)
        ReDim rx.m_PeriodicDataBuffer(33 - 1)
        AddHandler rx.MessageReceived, Sub(id, message) received.Add(message)
        Return rx
    End Function

    <Fact>
    Public Sub TheConfigurationGoesAsEightPacketsThatReassembleIntoIt()
        Dim failsafe As New CWidebandFailsafe
        failsafe.DeviceConfigurationData.GuardTime = 650
        failsafe.DeviceConfigurationData.LowerLimit(10) = 10.5F
        failsafe.DeviceConfigurationData.AFRMode = 1

        Dim sent As Byte()() = Packets(failsafe, SDTxMessages.eTxMessageID.DeviceConfigurationData)
        Assert.Equal(8, sent.Length)
        For i As Integer = 0 To 7
            Assert.Equal(64, sent(i).Length)
            ' Each header is the message id 5, the packet number counting from 1, and the packet
            ' count 8.
            Assert.Equal(New Byte() {5, CByte(i + 1), 8}, sent(i).Take(3).ToArray())
        Next
        ' The last packet carries the last 6 of the 433 bytes, AFRMode last, then zeros.
        Assert.Equal(CByte(1), sent(7)(3 + 5))
        Assert.True(sent(7).Skip(9).All(Function(b) b = 0))

        Dim received As New List(Of Object)
        Dim rx As SDRxMessages = Receiver(received)
        For Each packet As Byte() In sent
            ' The packets leave tagged with the transmit id, so each is retagged with the receive
            ' id before it goes to the receiver.
            packet(0) = SDRxMessages.eRxMessageID.DeviceConfigurationData
            rx.ProcessRxData(packet)
        Next
        ' Single also checks that exactly one message was raised, after the eighth packet.
        Dim config As CWidebandFailsafe.sDeviceConfigurationData = CType(received.Single(), CWidebandFailsafe.sDeviceConfigurationData)
        Assert.Equal(CUShort(650), config.GuardTime)
        Assert.Equal(10.5F, config.LowerLimit(10))
        Assert.Equal(CByte(1), config.AFRMode)
    End Sub

    <Fact>
    Public Sub AMessageOfWholePacketsKeepsItsLastPacket()
        Dim received As New List(Of Object)
        Dim rx As SDRxMessages = Receiver(received)
        ' A 61-byte buffer fits exactly one packet's payload, so packet 1 of 1 fills it
        ' completely.
        ReDim rx.m_PeriodicDataBuffer(61 - 1)
        ' New Byte(60) has 61 elements, which with the 3-byte header makes a 64-byte packet.
        Dim packet As Byte() = New Byte() {&H81, 1, 1}.Concat(New Byte(60) {}).ToArray()
        BitConverter.GetBytes(14.7F).CopyTo(packet, 3 + 8)
        Assert.True(rx.ProcessRxData(packet))
        Assert.Equal(14.7F, CType(received.Single(), CWidebandFailsafe.sPeriodicData).AFR)
    End Sub

    <Fact>
    Public Sub PacketsThatDoNotFitTheMessageAreRejected()
        Dim received As New List(Of Object)
        Dim rx As SDRxMessages = Receiver(received)
        ' Packet number 0, and a ninth packet past the 433-byte buffer.
        Assert.False(rx.ProcessRxData(New Byte() {&H83, 0, 0}.Concat(New Byte(60) {}).ToArray()))
        ' Packet 9 would start at offset 8 × 61 = 488, beyond the 433-byte buffer.
        Assert.False(rx.ProcessRxData(New Byte() {&H83, 9, 9}.Concat(New Byte(60) {}).ToArray()))
        ' A packet too short for the bytes the last packet copies.
        Assert.False(rx.ProcessRxData(New Byte() {&H81, 1, 1, 0, 0}))
        Assert.Empty(received)
    End Sub

    <Fact>
    Public Sub AcknowledgementsAndUnknownMessagesArriveWithoutContent()
        Dim received As New List(Of Object)
        Dim rx As SDRxMessages = Receiver(received)
        Assert.True(rx.ProcessRxData(New Byte() {&H85, 1, 1}.Concat(New Byte(60) {}).ToArray()))
        Assert.True(rx.ProcessRxData(New Byte() {&H7F, 1, 1}.Concat(New Byte(60) {}).ToArray()))
        ' Not the last packet: nothing is raised yet.
        Assert.False(rx.ProcessRxData(New Byte() {&H83, 1, 8}.Concat(New Byte(60) {}).ToArray()))
        ' The two accepted messages each arrive with no content.
        Assert.Equal(New Object() {Nothing, Nothing}, received.ToArray())
    End Sub

    <Fact>
    Public Sub AMessageWithoutAStructureGoesAsOnePacket()
        Dim failsafe As New CWidebandFailsafe
        ' A one-byte payload fits in a single packet, so the header reads id 8, packet 1 of 1.
        Dim sent As Byte()() = CType(Invoke(failsafe, "PiPacketize", New Byte(0) {}, SDTxMessages.eTxMessageID.ClearLogRequest), Byte()())
        Assert.Equal(New Byte() {8, 1, 1}, sent.Single().Take(3).ToArray())
    End Sub

End Class
