''' <summary>
''' CWidebandFailsafe against the device stand-in, through GALRILOR's USB layer.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' Subscribes before connecting so no reply is missed, and records each message id as an
    ''' Integer under a lock because the waits read the same list while messages arrive. Connect is
    ''' asserted true, so a StandIn must already be running and have set the environment variable.
    ''' </summary>
    Private Shared Function Connected(ByVal received As List(Of Integer)) As CWidebandFailsafe
        Dim failsafe As New CWidebandFailsafe
        AddHandler CType(failsafe, IDevice).MessageReceived, Sub(id, message)
                                                                 SyncLock received : received.Add(Convert.ToInt32(id)) : End SyncLock
                                                             End Sub
        Assert.True(CType(failsafe, IDevice).Connect())
        Return failsafe
    End Function

    ''' <summary>
    ''' Counting rather than testing for presence lets a test wait for a later arrival, such as the
    ''' second DeviceConfigurationData after a fresh request.
    ''' </summary>
    Private Shared Function Count(ByVal received As List(Of Integer), ByVal id As SDRxMessages.eRxMessageID) As Integer
        SyncLock received
            Return received.Where(Function(item) item = id).Count()
        End SyncLock
    End Function

    <Fact>
    Public Sub ReadsTheConfigurationWritesAChangedOneAndReadsItBack()
        Using device As New StandIn()
            Dim received As New List(Of Integer)
            Dim failsafe As CWidebandFailsafe = Connected(received)

            failsafe.Write(SDTxMessages.eTxMessageID.DeviceConfigurationDataRequest)
            WaitFor(Function() Count(received, SDRxMessages.eRxMessageID.DeviceConfigurationData) = 1, "the configuration")
            Assert.Equal(CByte(2), failsafe.DeviceConfigurationData.MajorVersion)
            Assert.Equal(CUShort(500), failsafe.DeviceConfigurationData.GuardTime)
            Assert.Equal(-8.0F, failsafe.DeviceConfigurationData.BreakpointsPSIg_InHg(0))

            failsafe.DeviceConfigurationData.GuardTime = 750
            failsafe.DeviceConfigurationData.UpperLimit(10) = 14.25F
            failsafe.Write(SDTxMessages.eTxMessageID.DeviceConfigurationData)
            WaitFor(Function() Count(received, SDRxMessages.eRxMessageID.DeviceConfigurationDataACK) = 1, "the acknowledgement")

            ' Clearing the local copy first means a 750 read afterwards can only have come from
            ' the device's reply, not from the value edited above.
            failsafe.DeviceConfigurationData.GuardTime = 0
            failsafe.Write(SDTxMessages.eTxMessageID.DeviceConfigurationDataRequest)
            WaitFor(Function() Count(received, SDRxMessages.eRxMessageID.DeviceConfigurationData) = 2, "the configuration again")
            Assert.Equal(CUShort(750), failsafe.DeviceConfigurationData.GuardTime)
            Assert.Equal(14.25F, failsafe.DeviceConfigurationData.UpperLimit(10))
        End Using
    End Sub

    <Fact>
    Public Sub ADeviceThatGoesAwayEndsDisconnected()
        ' Not in a Using block: disposing it partway through is how the device goes away.
        Dim device As New StandIn()
        Dim failsafe As CWidebandFailsafe = Connected(New List(Of Integer))
        Dim states As New List(Of Boolean)
        ' Attached after connecting, so the only status change recorded is the one the
        ' disconnection raises, and exactly one False is expected.
        AddHandler CType(failsafe, IDevice).StatusChanged, Sub()
                                                               SyncLock states : states.Add(failsafe.IsConnected) : End SyncLock
                                                           End Sub
        device.Dispose()
        ' The flag falls just before the event is raised, so the wait is for the event.
        WaitFor(Function()
                    SyncLock states : Return states.Count > 0 : End SyncLock
                End Function, "the disconnection")
        SyncLock states
            Assert.Equal(New Boolean() {False}, states.ToArray())
        End SyncLock
        ' With the process ended and its environment variable cleared by Dispose, a fresh
        ' connection attempt must fail.
        Assert.False(CType(failsafe, IDevice).Connect())
    End Sub

End Class
