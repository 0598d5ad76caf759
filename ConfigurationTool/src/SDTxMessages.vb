' Defines the one-byte message IDs this tool sends to the device, and holds byte buffers for the
' outgoing message types that carry data.
Option Strict On

Public Class SDTxMessages

    '=====================================================================
    ' Structure and enum definitions for Tx Message Structures.
    '=====================================================================
    Public Enum eTxMessageID
        ''' <summary>
        ''' Most receive IDs in SDRxMessages are one of these values plus &amp;H80, for example
        ''' &amp;H3 here and &amp;H83 there.
        ''' </summary>
        PeriodicDataRequest = &H1

        LoggedDataRequest = &H2
        DeviceConfigurationDataRequest = &H3

        LoggedData = &H4
        DeviceConfigurationData = &H5

        GaugeConfigurationDataRequest = &H6
        GaugeConfigurationData = &H7

        ClearLogRequest = &H8
        AlarmTestRequest = &H9
        EnterBootloaderRequest = &HA

        CancelDownloadRequest = &HB
        ResetDeviceRequest = &HC

        ResetToFactoryRequest = &HD
    End Enum

    ''' <summary>
    ''' These are separate fields from the same-named receive buffers in SDRxMessages.
    ''' </summary>
    Protected Friend m_LoggedDataBuffer() As Byte
    Protected Friend m_DeviceConfigurationDataBuffer() As Byte
    Protected Friend m_GaugeConfigurationDataBuffer() As Byte

End Class
