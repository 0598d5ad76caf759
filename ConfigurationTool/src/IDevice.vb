''' <summary>
''' Contract for a connectable device: Connect and Disconnect manage the link reported by
''' IsConnected and StatusChanged, Write sends a message chosen by ID, and MessageReceived delivers
''' incoming messages.
''' </summary>
Public Interface IDevice

    ReadOnly Property Name() As String
    ReadOnly Property Version() As String
    ReadOnly Property DeviceType() As [Enum]
    ReadOnly Property IsConnected() As Boolean

    Property TxMessages() As SDTxMessages
    Property RxMessages() As SDRxMessages

    Event MessageReceived(ByVal MessageID As [Enum], ByVal oMessage As Object)
    Event StatusChanged()

    Function Connect() As Boolean
    Sub Disconnect()

    Sub Write(ByVal MessageID As [Enum])

End Interface
