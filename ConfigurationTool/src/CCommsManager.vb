' Connects to a list of devices, picks one as active, relays its events and sends it queued
' transmit requests. The list always starts with a wideband failsafe instance, added in the
' constructor before any connection attempt. The constructor connects either the given device or
' every listed device. It then picks the active device, either through a selection dialog or
' directly. Status and message events from the active device are passed on to this class's
' subscribers, and a disconnect empties the transmit queue. Callers queue message IDs with
' QueueTxMessage, which drops duplicates and caps the queue, then call WriteTxFIFO to send them in
' arrival order.
Imports GALRILOR.Emerald4

Public Class CCommsManager
    '+============================================================================================================================================+
    '|    Internal Variables                                                                                                                                       |
    '+============================================================================================================================================+
    Private m_frmSelectDevice As frmSelectDevice
    ''' <summary>
    ''' Declared WithEvents so the handlers below follow whichever device is assigned; assigning a
    ''' new device moves the subscriptions from the old one to the new one.
    ''' </summary>
    Private WithEvents m_ActiveDevice As IDevice
    Private m_WidebandFailsafe As New CWidebandFailsafe
    Private m_DeviceList As New List(Of IDevice)
    ''' <summary>
    ''' Non-generic queue holding boxed eTxMessageID values; Contains compares them with Equals, so
    ''' the same ID queued twice is recognised.
    ''' </summary>
    Private m_TxFIFO As New Queue
    ''' <summary>
    ''' Upper bound on pending entries; QueueTxMessage refuses new IDs once the queue holds this
    ''' many.
    ''' </summary>
    Private Const m_TXFIFOMAXCOUNT As Integer = 100
    '+============================================================================================================================================+
    '|    Events                                                                                                                                   |
    '+============================================================================================================================================+
    Event StatusChanged()
    Event MessageReceived(ByVal MessageID As [Enum], oMessage As Object)
    '+============================================================================================================================================+
    '|    Functions                                                                                                                                |
    '+============================================================================================================================================+
    Private Sub PiMessageReceived(MessageID As [Enum], oMessage As Object) Handles m_ActiveDevice.MessageReceived
        ' Forwards the active device's message unchanged, so callers subscribe here rather than to
        ' the device itself.
        RaiseEvent MessageReceived(MessageID, oMessage)
    End Sub
    Private Sub PiDeviceStatusChanged() Handles m_ActiveDevice.StatusChanged
        ' On disconnect the pending requests are discarded, so they cannot be written to the
        ' device once it is connected again.
        If m_ActiveDevice.IsConnected = False Then
            m_TxFIFO.Clear()
        End If

        RaiseEvent StatusChanged()
    End Sub
    Public Sub New(ShowSelectionDialog As Boolean, Optional Device As IDevice = Nothing)
        ' Added before PiFindDevices runs, because that method loops over this list and, without
        ' the dialog and without a passed device, falls back to element 0, which is therefore the
        ' failsafe.
        m_DeviceList.Add(m_WidebandFailsafe)

        PiFindDevices(ShowSelectionDialog, Device)
    End Sub

    '+============================================================================================================================================+
    '|    Queue a TX message                                                                                                                       |
    '+============================================================================================================================================+
    Public Function QueueTxMessage(MessageID As SDTxMessages.eTxMessageID) As Boolean
        Try
            If m_TxFIFO Is Nothing Then Return False
            ' A duplicate still reports success without growing the queue. For example, with 3
            ' entries including ID X, queuing X again leaves the count at 3 and returns True. At
            ' 100 entries any ID, new or not, returns False.
            If m_TxFIFO.Count < m_TXFIFOMAXCOUNT Then
                If Not m_TxFIFO.Contains(MessageID) Then
                    m_TxFIFO.Enqueue(MessageID)
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function
    '+============================================================================================================================================+
    '|    Process the TX message queue                                                                                                             |
    '+============================================================================================================================================+
    Public Function WriteTxFIFO() As Integer
        ' Counts how many messages were handed to the device, which is the value returned.
        Dim iIndex As Integer = 0
        While m_TxFIFO.Count > 0
            ' Dequeue returns Object, so the value is cast back to the enum. Messages leave in the
            ' order they were queued and each one is removed before it is written.
            m_ActiveDevice.Write(CType(m_TxFIFO.Dequeue(), SDTxMessages.eTxMessageID))
            iIndex += 1
        End While
        Return iIndex
    End Function
    '+============================================================================================================================================+
    '|    Get list of all devices                                                                                                                  |
    '+============================================================================================================================================+
    Public ReadOnly Property DeviceList As List(Of IDevice)
        Get
            Return m_DeviceList
        End Get
    End Property
    '+============================================================================================================================================+
    '|    Get a count of how many devices are currently connected                                                                                  |
    '+============================================================================================================================================+
    Public ReadOnly Property ConnectedDeviceCount() As Integer
        Get
            Dim iCount As Integer = 0
            ' Every entry is counted, including the failsafe, so the result ranges from 0 to the
            ' list length.
            For Each DeviceItem As IDevice In m_DeviceList
                If DeviceItem.IsConnected = True Then
                    iCount += 1
                End If
            Next
            Return iCount
        End Get
    End Property
    '+============================================================================================================================================+
    '|    Active device property                                                                                                                   |
    '+============================================================================================================================================+
    Public ReadOnly Property ActiveDevice As IDevice
        Get
            Return Me.m_ActiveDevice
        End Get
    End Property
    '+============================================================================================================================================+
    '|   Find first connected device                                                                                                                       |
    '+============================================================================================================================================+
    Private Sub PiFindDevices(ShowSelectionDialog As Boolean, Optional Device As IDevice = Nothing)
        Dim iDeviceCount As Integer = 0

        '---------------------------------------------------------------------------------------------------------------
        '   Connect all devices if one was not passed in
        '---------------------------------------------------------------------------------------------------------------
        If Device Is Nothing Then
            ' Every device in the list gets a Connect call, so the dialog can later show which
            ' ones actually connected.
            For Each iDevice As IDevice In m_DeviceList
                iDevice.Connect()

            Next
            '---------------------------------------------------------------------------------------------------------------
            '   Connect one if one was passed in
            '---------------------------------------------------------------------------------------------------------------
        Else
            ' Only the given device is connected; the other entries in the list are left as they
            ' are.
            Device.Connect()
        End If
        '---------------------------------------------------------------------------------------------;
        '  Show the list selection dialog if requested                                                ;
        '---------------------------------------------------------------------------------------------;
        If ShowSelectionDialog = True Then
            ' The dialog is given this manager, and its SelectedDevice value is read after it
            ' closes.
            m_frmSelectDevice = New frmSelectDevice(Me)

            Select Case m_frmSelectDevice.ShowDialog
                Case DialogResult.Cancel
                    End
                Case Else
                    '---------------------------------------------------------------------------------------------;
                    '  Set the active device                                                                      ;
                    '---------------------------------------------------------------------------------------------;
                    For Each DeviceItem As IDevice In m_DeviceList
                        ' Devices are matched by Name and the first match wins; if no name
                        ' matches, m_ActiveDevice stays Nothing.
                        If DeviceItem.Name = m_frmSelectDevice.SelectedDevice Then
                            m_ActiveDevice = DeviceItem
                            Exit For
                        End If
                    Next
            End Select
            ' Disposed only after SelectedDevice has been read, because the loop above still needs
            ' it.
            m_frmSelectDevice.Dispose()
        Else
            ' Without the dialog the given device, or else the first in the list, is the active one.
            m_ActiveDevice = If(Device, m_DeviceList(0))
        End If
    End Sub

    Public Enum DeviceTypes
        SafetyDevice
        WidebandFailsafe
    End Enum

End Class
