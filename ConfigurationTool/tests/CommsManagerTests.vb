''' <summary>
''' CCommsManager's queue of requests to the device.
''' </summary>
Public Class CommsManagerTests

    <Fact>
    Public Sub QueuesEachRequestOnceUpToAHundredAndWritesThemAll()
        ' Offline, the selection dialog takes the only device and closes itself.
        Dim comms As New CCommsManager(True)
        Assert.IsType(Of CWidebandFailsafe)(comms.ActiveDevice)

        Assert.True(comms.QueueTxMessage(SDTxMessages.eTxMessageID.AlarmTestRequest))
        Assert.True(comms.QueueTxMessage(SDTxMessages.eTxMessageID.AlarmTestRequest))
        Assert.Equal(1, comms.WriteTxFIFO())
        Assert.Equal(0, comms.WriteTxFIFO())

        For id As Integer = 1 To 100
            Assert.True(comms.QueueTxMessage(CType(id, SDTxMessages.eTxMessageID)))
        Next
        Assert.False(comms.QueueTxMessage(CType(101, SDTxMessages.eTxMessageID)))
        Assert.Equal(100, comms.WriteTxFIFO())

        ' Without the dialog the first device in the list is the active one.
        Dim direct As New CCommsManager(False)
        Assert.True(direct.QueueTxMessage(SDTxMessages.eTxMessageID.AlarmTestRequest))
        Assert.Equal(1, direct.WriteTxFIFO())
    End Sub

End Class
