Option Strict On

Imports System.Runtime.InteropServices

''' <summary>
''' Reassembles multi-packet HID messages into one buffer per message ID and raises MessageReceived
''' once the last packet of a message arrives.
''' </summary>
Public Class SDRxMessages

    '=====================================================================
    ' Rx Message ID constants, used as the 1st byte of each rx packet
    '=====================================================================
    Public Enum eRxMessageID
        ''' <summary>
        ''' Every receive ID has bit 7 set, and most equal the matching SDTxMessages ID plus
        ''' &amp;H80, such as ClearLogRequest &amp;H8 answered by ClearLogACK &amp;H88.
        ''' </summary>
        PeriodicData = &H81             ' 1000 0001 - periodic live data
        LoggedData = &H82               ' 1000 0010 - logged data
        DeviceConfigurationData = &H83  ' 1000 0011 - device configuration data
        LoggedDataACK = &H84            ' 1000 0100 - logged data ack
        DeviceConfigurationDataACK = &H85 ' 1000 0101 - device config data ack
        GaugeConfigurationData = &H86   ' 1000 0110 - gauge configuration data
        GaugeConfigurationDataACK = &H87  ' 1000 0111 - gauge config data ack
        ClearLogACK = &H88              ' 1000 1000 - clear log ack

        ''' <summary>
        ''' No buffer and no Case in ProcessRxData handle this ID, so it reaches MessageReceived
        ''' with a Nothing object, like any unrecognized ID.
        ''' </summary>
        EnterBootloaderACK = &H8A       '1000 1010 - enter bootloader response

        ''' <summary>
        ''' No transmit ID pairs with this one.
        ''' </summary>
        LoggedDataUploadComplete = &HA0 ' 1010 0000 - logged data complete
    End Enum

    ''' <summary>
    ''' oMessage is Nothing for acknowledgements, for unrecognized IDs, and for buffers that are
    ''' Nothing or shorter than their structure.
    ''' </summary>
    Public Event MessageReceived(ByVal eRxMessageID As System.Enum, ByVal oMessage As Object)

    ''' <summary>
    ''' Each buffer's length is the full message size and fixes how many bytes the last packet
    ''' copies. A buffer left as Nothing means packets with that ID are not stored and the final one
    ''' yields a Nothing object.
    ''' </summary>
    Protected Friend m_PeriodicDataBuffer() As Byte
    Protected Friend m_LoggedDataBuffer() As Byte
    Protected Friend m_DeviceConfigurationDataBuffer() As Byte
    Protected Friend m_GaugeConfigurationDataBuffer() As Byte

    ''' <summary>
    ''' Returns True only for the packet whose number equals the packet count, after raising the
    ''' event. Packets are placed by number, but that one must arrive last or the event carries a
    ''' partly filled buffer.
    ''' </summary>
    Public Function ProcessRxData(ByVal HIDPacket() As Byte) As Boolean
        Dim BytesThisPacket As Int32
        Dim DestinationBuffer() As Byte
        Dim DestinationStartIndex As Int32
        Dim MessageStartIndex As Int32

        '========================================================================
        ' The message id is in byte 0 of the packet. It determines which buffer
        ' we will use to store the data.
        '========================================================================
        Dim MessageID As SDRxMessages.eRxMessageID = CType(HIDPacket(CHIDDevice.HID_IDX_MESSAGEID), eRxMessageID)
        ' Packet numbers start at 1. Packet 0 gives a negative start index and is rejected below.
        Dim PacketNumber As Integer = CInt(HIDPacket(CHIDDevice.HID_IDX_PACKETNUMBER))
        Dim TotalPackets As Integer = CInt(HIDPacket(CHIDDevice.HID_IDX_PACKETCOUNT))

        '========================================================================
        ' Based on the Id, we may do some additional processing. The received
        ' message will be translated to an object by the ConvertRawData function.
        ' Depending on the message content, additional steps are required before
        ' the data is translated to an easy-to-use object.
        '========================================================================
        Dim messageObject As Object

        '========================================================================
        ' Decide on which buffer to use based on the message ID. If we don't
        ' recognize this message, we won't store the data
        '========================================================================
        Select Case MessageID
            Case eRxMessageID.PeriodicData
                DestinationBuffer = m_PeriodicDataBuffer
            Case eRxMessageID.LoggedData
                DestinationBuffer = m_LoggedDataBuffer
            Case eRxMessageID.GaugeConfigurationData
                DestinationBuffer = m_GaugeConfigurationDataBuffer
            Case eRxMessageID.DeviceConfigurationData
                DestinationBuffer = m_DeviceConfigurationDataBuffer
            Case Else
                DestinationBuffer = Nothing
        End Select

        '========================================================================
        ' If we have a destination buffer then process this data
        '========================================================================
        If DestinationBuffer IsNot Nothing Then

            '========================================================================
            ' If we had multiple packets then store this message longer than 61 byte
            ' message
            '========================================================================
            MessageStartIndex = CHIDDevice.HID_NUM_DATA_BYTES * (PacketNumber - 1)

            '========================================================================
            ' If this is the last packet then the size will be different
            '========================================================================
            If PacketNumber = TotalPackets Then
                ' For example, a 150-byte buffer takes three packets of 61, 61 and 28 bytes, with
                ' the last one copied to index 122; a 122-byte buffer's last packet is a full 61.
                BytesThisPacket = (DestinationBuffer.Length - 1) Mod CHIDDevice.HID_NUM_DATA_BYTES + 1
            Else
                ' A 64-byte packet less its 3 header bytes.
                BytesThisPacket = CHIDDevice.HID_NUM_DATA_BYTES ' Default value for BytesThisPacket
            End If

            '================================================================
            ' Ignore packets whose position does not fit the message buffer
            '================================================================
            If MessageStartIndex < 0 OrElse _
               MessageStartIndex + BytesThisPacket > DestinationBuffer.Length OrElse _
               CHIDDevice.HID_IDX_DATASTART + BytesThisPacket > HIDPacket.Length Then
                ' A rejected packet raises no event and leaves packets already copied in the
                ' buffer.
                Return False
            End If


            '================================================================
            ' Write the packet into the message array
            '================================================================
            Buffer.BlockCopy(HIDPacket, CHIDDevice.HID_IDX_DATASTART, _
                             DestinationBuffer, MessageStartIndex, _
                             BytesThisPacket)
        End If

        '================================================================
        ' Check to see if the message is complete
        '================================================================
        If PacketNumber = TotalPackets Then

            '========================================================================
            ' Use the Select Case functionality to allow for any additional
            ' logic between different types of messages or to apply logic to
            ' a group of messages
            '========================================================================
            Select Case MessageID

                '========================================================================
                ' Deserialize and verify the data packets
                '========================================================================
                Case eRxMessageID.DeviceConfigurationData
                    ' Reads from buffer index 0, so the structure layout must match the message
                    ' byte for byte.
                    messageObject = PiRawDeSerialize(DestinationBuffer, _
                    GetType(CWidebandFailsafe.sDeviceConfigurationData))

                Case eRxMessageID.PeriodicData
                    messageObject = PiRawDeSerialize(DestinationBuffer, _
                        GetType(CWidebandFailsafe.sPeriodicData))

                Case eRxMessageID.LoggedData
                    messageObject = PiRawDeSerialize(DestinationBuffer, _
                    GetType(CWidebandFailsafe.sLoggedData))

                Case eRxMessageID.GaugeConfigurationData
                    messageObject = PiRawDeSerialize(DestinationBuffer, _
                    GetType(CWidebandFailsafe.sGaugeConfigurationData))

                '========================================================================
                ' These messages contain no content, so no data translation is needed
                ' other than simple conversion to an enum
                '========================================================================
                Case eRxMessageID.DeviceConfigurationDataACK,
                     eRxMessageID.GaugeConfigurationDataACK,
                     eRxMessageID.LoggedDataACK,
                     eRxMessageID.ClearLogACK,
                     eRxMessageID.LoggedDataUploadComplete

                    ' Acknowledgements are not stored in a buffer. They are reported once their
                    ' packet number equals their packet count.
                    messageObject = Nothing

                Case Else
                    ' Unrecognized IDs still raise MessageReceived when the packet number equals
                    ' the packet count.
                    messageObject = Nothing
            End Select

            '========================================================================
            ' Publish the message which will be heard by the non-platform code
            '========================================================================
            RaiseEvent MessageReceived(MessageID,
                messageObject)
            Return True
        End If
        ' False here is the normal result for a non-final packet, not an error.
        Return False
    End Function


    ''' <summary>
    ''' Copies only the first Marshal.SizeOf(AnyType) bytes and ignores any trailing bytes. Returns
    ''' Nothing for a null buffer or one shorter than the structure.
    ''' </summary>
    Private Function PiRawDeSerialize(ByVal RawDatas() As Byte, _
                                        ByVal AnyType As Type) As Object


        Dim RawSize As Int32 = Marshal.SizeOf(AnyType)
        If RawDatas Is Nothing OrElse (RawSize > RawDatas.Length) Then
            Return Nothing
        End If

        Dim RawStructure As IntPtr = Marshal.AllocHGlobal(RawSize)
        Marshal.Copy(RawDatas, 0, RawStructure, RawSize)

        Dim ReturnStructure As Object = Marshal.PtrToStructure(RawStructure, AnyType)

        ' PtrToStructure has already built a managed object, so the unmanaged copy can be freed
        ' before returning.
        Marshal.FreeHGlobal(RawStructure)

        Return ReturnStructure

    End Function


End Class
