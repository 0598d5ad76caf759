Imports System.Runtime.InteropServices

''' <summary>
''' Adapts the HID base class to this tool. Raw reads are forwarded as PiDataReceived, and
''' connection changes as PiDeviceConnected and PiDeviceRemoved.
''' </summary>
Public Class CHIDDevice

    Inherits GALRILOR.USB.HIDComponent

    '=============================================================================
    ' HID Device Variables
    '=============================================================================
    Private WithEvents m_HIDComponent As GALRILOR.USB.HIDComponent

    ''' <summary>
    ''' Raised from ConnectionChanged, not from USB detection, which only calls Connect.
    ''' </summary>
    Public Event PiDeviceConnected()
    Public Event PiDeviceRemoved()

    ''' <summary>
    ''' SDRxMessages.ProcessRxData reads the message ID, packet number and packet count from indexes
    ''' 0 to 2 of each buffer passed on here.
    ''' </summary>
    Public Event PiDataReceived(ByVal Buffer() As Byte)

    '=============================================================================
    ' HID Report Constants
    '=============================================================================
    ' Buffer Offset
    Friend Const HID_IDX_REPORTID As Byte = 0
    Friend Const HID_START_DATA_BYTES As Integer = 4
    Friend Const HID_END_DATA_BYTES As Integer = 64

    '=============================================================================
    ' Sub Buffers
    '=============================================================================
    ' MessageID is always first byte
    Friend Const HID_IDX_MESSAGEID As Byte = 0

    ' Packet number
    Friend Const HID_IDX_PACKETNUMBER As Byte = 1

    ' Total number of packets
    Friend Const HID_IDX_PACKETCOUNT As Byte = 2

    ' Start index of data in the buffer
    Friend Const HID_IDX_DATASTART As Byte = 3

    ' Max data bytes available in a buffer
    Friend Const HID_NUM_DATA_BYTES As Int32 = 61
    ''' <summary>
    ''' 3 header bytes plus HID_NUM_DATA_BYTES gives 3 + 61 = 64; 61 is the stride SDRxMessages uses
    ''' when placing packets.
    ''' </summary>
    Friend Const HID_TOTAL_BYTES As Int32 = 64

    '=============================================================================
    ' Write 64 byte buffer to HID
    '=============================================================================
    Public Sub WriteReport(ByVal Buffer() As Byte)
        '=================================================================
        ' Call the usbCMPort Write method to send the packet to the 
        ' WinUSB drivers. The first byte is the report ID and will be 0
        '=================================================================
        Try
            Write(Buffer)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    '==================================================================================
    ' Callback to receive data from the HID device via the WinUSB driver
    '==================================================================================

    Private Sub HandleDataReceived(ByVal data() As Byte) Handles MyBase.DataRead
        ' No parsing happens here, so reassembly is left entirely to the handler.
        RaiseEvent PiDataReceived(data)
    End Sub

    Private Sub PiPreDump(ByVal HIDPacket() As Byte)
        Dim DumpFile As New System.IO.StreamWriter("c:\predmp.csv", True)
        If HIDPacket(0) = &HA0 Then
            For i = CHIDDevice.HID_START_DATA_BYTES To HIDPacket.GetUpperBound(0)
                DumpFile.Write(HIDPacket(i).ToString("X2"))
            Next
        End If

        DumpFile.Close()
    End Sub

    '=============================================================================
    ' HID Device Connected 
    '=============================================================================
    Private Sub HandleDeviceConnected() Handles MyBase.DetectedOnUSB
        'Start communications with HID device
        Connect()
    End Sub

    ''' <summary>
    ''' The connected and removed events are raised only from this handler.
    ''' </summary>
    Private Sub DeviceConnectionChanged(ByVal Sender As Object, ByVal e As GALRILOR.USB.ConnectionChangedEventArgs) Handles MyBase.ConnectionChanged
        If e.IsConnected = False Then
            RaiseEvent PiDeviceRemoved()
        ElseIf e.IsConnected = True Then
            RaiseEvent PiDeviceConnected()
        End If
    End Sub


    ''' <summary>
    ''' Connect is called here and again on DetectedOnUSB, so a device plugged in after construction
    ''' is opened without creating a new instance.
    ''' </summary>
    Public Sub New(ByVal VID As UInt16, ByVal PID As UInt16)
        '=============================================================================
        ' Pass control to the base class
        '=============================================================================
        MyBase.New(VID, PID)

        '=============================================================================
        ' Data Read Options. To let the package handling of a data receipt
        ' leave the following flag set to true. There is no customization
        ' of the data read handler routine that can take place below
        '=============================================================================
        UseManagedDataReadEvent = True

        ' Connect to the device
        Connect()
    End Sub

End Class
