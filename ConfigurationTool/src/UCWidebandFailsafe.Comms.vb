Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

#Region " Comms manager events "

    ''' <summary>
    ''' Raised on the comms threads, so the handling is posted to the UI thread.
    ''' </summary>
    Private Sub m_CommsManager_StatusChanged() Handles m_CommsManager.StatusChanged
        ' BeginInvoke needs a created window handle, so events that arrive before the handle
        ' exists or after disposal are dropped instead of posted.
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Exit Sub
        ' The call is posted and not waited on, so the comms thread goes on at once and the status
        ' is read later on the UI thread.
        Me.BeginInvoke(New m_StatusChangedDelegate(AddressOf PiHandleStatusChanged))
    End Sub

    Private Sub m_CommsManager_MessageReceived(ByVal MessageID As [Enum], ByVal oMessage As Object) Handles m_CommsManager.MessageReceived
        If Me.IsDisposed OrElse Not Me.IsHandleCreated Then Exit Sub
        ' The lambda captures MessageID and oMessage, so each posted call keeps the values from
        ' its own event.
        Me.BeginInvoke(New m_MessageReceivedDelegate(Sub() PiHandleMessageReceived(MessageID, oMessage)))
    End Sub

    ''' <summary>
    ''' StatusChanged also follows a version change, so only a change of the connection counts.
    ''' </summary>
    Private Sub PiHandleStatusChanged()
        ' m_LastConnectionState is changed only by PiHandleDeviceConnect and
        ' PiHandleDeviceDisconnect, so repeated events with the same state run neither handler
        ' again.
        If m_CommsManager.ActiveDevice.IsConnected = m_LastConnectionState Then Exit Sub
        If m_CommsManager.ActiveDevice.IsConnected Then
            PiHandleDeviceConnect()
        Else
            PiHandleDeviceDisconnect()
        End If
    End Sub

    Private Sub PiHandleMessageReceived(ByVal MessageID As [Enum], ByVal oMessage As Object)
        ' The boxed enum is turned into its underlying number so it can be compared with the
        ' eRxMessageID values.
        Select Case Convert.ToInt32(MessageID)
            Case SDRxMessages.eRxMessageID.DeviceConfigurationData
                PiGetDeviceConfigurationValues()

            Case SDRxMessages.eRxMessageID.GaugeConfigurationData
                PiGetGaugeConfiguration()

            Case SDRxMessages.eRxMessageID.LoggedData
                ' A null payload is skipped. Any other payload is unboxed as a
                ' CWidebandFailsafe.sLoggedData page.
                If oMessage IsNot Nothing Then PiAddLoggedData(CType(oMessage, CWidebandFailsafe.sLoggedData))

            Case SDRxMessages.eRxMessageID.LoggedDataUploadComplete
                ' The progress is closed before the points are plotted and before the save dialog
                ' opens.
                PiEndLogDownload()
                TCAddLoggedPoints(m_WidebandFailsafe.DataLog)
                SaveLoggedData()

            Case SDRxMessages.eRxMessageID.ClearLogACK
                ' The local log is emptied only when the device acknowledges the erase, not when
                ' the request is sent.
                m_WidebandFailsafe.DataLog.Clear()
                MsgBox("The logger has been erased.")

            Case SDRxMessages.eRxMessageID.EnterBootloaderACK
                MsgBox("The device is waiting for its firmware update.")
        End Select
    End Sub

    Private Sub PiHandleDeviceConnect()
        m_LastConnectionState = True
        ' Both requests are queued here. Their replies come back as DeviceConfigurationData and
        ' GaugeConfigurationData messages in PiHandleMessageReceived.
        DownloadConfiguration()
        cmdDownloadLog.Enabled = True
        cmdEraseLog.Enabled = True
        cmdTestAlarm.Enabled = True
    End Sub

    ''' <summary>
    ''' The device's values are read again on the next connect, and nothing is uploaded before.
    ''' </summary>
    Private Sub PiHandleDeviceDisconnect()
        m_LastConnectionState = False
        m_DeviceDataInitialized = False
        m_GaugeDataInitialized = False
        cmdDownloadLog.Enabled = False
        cmdEraseLog.Enabled = False
        cmdTestAlarm.Enabled = False
        ' The device cannot report its own loss of connection, so the status is set to Offline
        ' locally.
        m_WidebandFailsafe.PeriodicData.SystemStatus = CWidebandFailsafe.eSystemStatus.Offline
    End Sub

#End Region

#Region " Uploads and logged data "

    Private Sub PiUploadConfiguration()
        ' When m_DeviceDataInitialized is False the call drops the upload without queuing or
        ' retrying it.
        If m_DeviceDataInitialized Then m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.DeviceConfigurationData)
    End Sub

    Private Sub PiUploadGaugeConfiguration()
        If m_GaugeDataInitialized Then m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.GaugeConfigurationData)
    End Sub

    Private Sub PiDownloadData()
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.LoggedDataRequest)
    End Sub

    ''' <summary>
    ''' Adds the page's points, no more than PointsLogged in all.
    ''' </summary>
    Private Sub PiAddLoggedData(ByVal Page As CWidebandFailsafe.sLoggedData)
        With m_WidebandFailsafe
            For Each Point As CWidebandFailsafe.PointPair In Page.PointPairs
                ' A page may carry more pairs than are still needed. For example, with
                ' PointsLogged at 100 and 98 points held, a page of 4 pairs adds only 2. With
                ' PointsLogged at 0, nothing is added.
                If .DataLog.Count >= .PeriodicData.PointsLogged Then Exit For
                .DataLog.Add(Point, .DeviceConfigurationData)
            Next
            ' Math.Min keeps Value within Maximum, because a ProgressBar throws when Value is
            ' above its Maximum.
            m_frmProgress.prgDownload.Value = Math.Min(.DataLog.Count, m_frmProgress.prgDownload.Maximum)
            lblPointCount.Text = .DataLog.Count.ToString
        End With
    End Sub

    ''' <summary>
    ''' Closes the progress and gives back what the download held, as the selected tab sets it.
    ''' </summary>
    Private Sub PiEndLogDownload()
        m_frmProgress.Hide()
        cmdDownloadLog.Enabled = True
        cmdEraseLog.Enabled = True
        Me.Cursor = Cursors.Default
        tmrConfigurationSave.Enabled = True
        ' The handler is called directly with Nothing as its event arguments, so it must not read
        ' e.
        tabSD_SelectedPageChanged(tabSD, Nothing)
    End Sub

    Private Sub PiCancelLogDownload()
        ' The cancel is only queued, and the download view is closed at once. LoggedData pages
        ' that still arrive go through PiAddLoggedData as before.
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.CancelDownloadRequest)
        PiEndLogDownload()
    End Sub

    Private Sub PiClearLoggedData()
        If MsgBox("Erase all data stored in the logger?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' Only a Yes answer sends the request. The local log stays intact until ClearLogACK
            ' arrives.
            m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.ClearLogRequest)
        End If
    End Sub

    Private Sub PiResetDevice()
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.ResetDeviceRequest)
    End Sub

    Private Sub PiWriteDebug(ByVal Message As String, ByVal DisplayMsgbox As Boolean)
        If Me.InvokeRequired Then
            ' The call posts itself to the UI thread with the same arguments and returns, so the
            ' body below runs once, on that thread.
            Me.BeginInvoke(New m_WriteDebugDelegate(AddressOf PiWriteDebug), Message, DisplayMsgbox)
            Exit Sub
        End If
        Debug.WriteLine(Message)
        If DisplayMsgbox Then MsgBox(Message)
    End Sub

#End Region

#Region " Limit lines "

    ''' <summary>
    ''' The slope and intercept of both limit lines for each segment between the breakpoints, as
    ''' CDataLog.ComputeThreshold reads them.
    ''' </summary>
    Private Sub PiComputeLimitSlopes()
        With m_WidebandFailsafe.DeviceConfigurationData
            ' N breakpoints give N - 1 segments, and entry i covers breakpoint i to i + 1. For
            ' example, breakpoints 5 and 10 with limits 12 and 14 give a run of 5, a slope of 0.4
            ' and an intercept of 12 - 0.4 * 5 = 10. Equal neighbouring breakpoints make Run 0,
            ' and Single division then gives Infinity or NaN rather than an error.
            For i As Integer = 0 To localBreakPoints.Length - 2
                Dim Run As Single = localBreakPoints(i + 1) - localBreakPoints(i)
                .UpperLimitSlope(i) = (.UpperLimit(i + 1) - .UpperLimit(i)) / Run
                .UpperLimitIntercept(i) = .UpperLimit(i) - .UpperLimitSlope(i) * localBreakPoints(i)
                .LowerLimitSlope(i) = (.LowerLimit(i + 1) - .LowerLimit(i)) / Run
                .LowerLimitIntercept(i) = .LowerLimit(i) - .LowerLimitSlope(i) * localBreakPoints(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fits the left axis to the plotted points and the limit lines, within the displayed limits.
    ''' </summary>
    Private Sub PiAutoScaleGraph()
        ' Starting at the opposite extremes lets the first value read replace both bounds.
        Dim Low As Double = Double.MaxValue
        Dim High As Double = Double.MinValue
        For Each SeriesItem As Steema.TeeChart.Styles.Series In New Steema.TeeChart.Styles.Series() {TCAFRPoints, TCUpperLimitLine, TCLowerLimitLine}
            For i As Integer = 0 To SeriesItem.Count - 1
                Low = Math.Min(Low, SeriesItem.YValues(i))
                High = Math.Max(High, SeriesItem.YValues(i))
            Next
        Next
        ' When all three series are empty, Low stays at MaxValue. When every value is equal, Low
        ' equals High. In both cases the axis is left as it was.
        If Low >= High Then Exit Sub

        If m_AFRMode = eAFRMode.AFR Then
            ' Data beyond the display limits is cut off there rather than widening the axis.
            TChart1.Axes.Left.Minimum = Math.Max(Low, m_MINDISPLAYEDAFR)
            TChart1.Axes.Left.Maximum = Math.Min(High, m_MAXDISPLAYEDAFR)
        ElseIf m_AFRMode = eAFRMode.Lambda Then
            TChart1.Axes.Left.Minimum = Math.Max(Low, m_MINDISPLAYEDLAMBDA)
            TChart1.Axes.Left.Maximum = Math.Min(High, m_MAXDISPLAYEDLAMBDA)
        End If
    End Sub

    ''' <summary>
    ''' Places each breakpoint's limits the offset percentages away from the mean of the points
    ''' shown within half a breakpoint spacing, inside the axis. A breakpoint with no points near
    ''' keeps its limits.
    ''' </summary>
    Private Sub PiCalculateLimitLines()
        ' The mean gap between the end breakpoints is used as the spacing. For example,
        ' breakpoints 0, 10, 20 and 30 give 10, so points within 5 of a breakpoint count. A point
        ' exactly halfway counts toward both neighbours.
        Dim Spacing As Single = (localBreakPoints(localBreakPoints.Length - 1) - localBreakPoints(0)) / (localBreakPoints.Length - 1)
        With m_WidebandFailsafe.DeviceConfigurationData
            For i As Integer = 0 To localBreakPoints.Length - 1
                Dim Sum As Double = 0
                Dim Count As Integer = 0
                For p As Integer = 0 To TCAFRPoints.Count - 1
                    ' Points outside the current left-axis range are left out of the mean.
                    If Math.Abs(TCAFRPoints.XValues(p) - localBreakPoints(i)) <= Spacing / 2 AndAlso
                       TCAFRPoints.YValues(p) >= TChart1.Axes.Left.Minimum AndAlso TCAFRPoints.YValues(p) <= TChart1.Axes.Left.Maximum Then
                        Sum += TCAFRPoints.YValues(p)
                        Count += 1
                    End If
                Next
                If Count > 0 Then
                    ' Offsets are percentages of the mean. For example, a mean of 14.0 with an
                    ' offset of 5 gives 14.7 and with -5 gives 13.3. Each result is then held
                    ' within the axis range.
                    .UpperLimit(i) = Math.Min(Sum / Count * (1 + m_UpperAFROffsets(i) / 100), TChart1.Axes.Left.Maximum)
                    .LowerLimit(i) = Math.Max(Sum / Count * (1 + m_LowerAFROffsets(i) / 100), TChart1.Axes.Left.Minimum)
                End If
            Next
        End With
        ' Slopes are recomputed from the new limits. The chart lines are not replotted here,
        ' because PiUpdateTChartLimitLines redraws them from the stored limits.
        PiComputeLimitSlopes()
    End Sub

#End Region

#Region " IUCDevice "

    Public Sub DownloadConfiguration() Implements IUCDevice.DownloadConfiguration
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.DeviceConfigurationDataRequest)
        ' The two requests are queued in this order, one after the other.
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.GaugeConfigurationDataRequest)
    End Sub

    Public Sub UploadConfiguration() Implements IUCDevice.UploadConfiguration
        ' The control values are written, and slopes recomputed, before the upload is queued. The
        ' local configuration therefore changes even when PiUploadConfiguration skips sending.
        PiSetDeviceConfigurationValues()
        PiUploadConfiguration()
    End Sub

    Public Sub UpdateFirmware() Implements IUCDevice.UpdateFirmware
        If MsgBox("Put the device into its bootloader to update its firmware?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.EnterBootloaderRequest)
        End If
    End Sub

    Public Sub DownloadData() Implements IUCDevice.DownloadData
        ' Calling the button handler runs exactly the same download steps as a click.
        cmdDownloadLog_Click(cmdDownloadLog, EventArgs.Empty)
    End Sub

    Public Sub UploadData() Implements IUCDevice.UploadData
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.LoggedData)
    End Sub

    Public Sub ShowOptionsDialog() Implements IUCDevice.ShowOptionsDialog
        ' Using disposes the modal options form once it closes.
        Using Options As New frmOptions
            Options.ShowDialog(Me)
        End Using
    End Sub

    Public Sub ClearLoggedData() Implements IUCDevice.ClearLoggedData
        PiClearLoggedData()
    End Sub

    Public Sub SaveLoggedData() Implements IUCDevice.SaveLoggedData
        Using SaveDialog As New SaveFileDialog
            SaveDialog.InitialDirectory = My.Settings.SavePath
            SaveDialog.Filter = "STF log (*.stf)|*.stf|CSV file (*.csv)|*.csv"
            ' Cancelling leaves the log unsaved and the remembered folder unchanged.
            If SaveDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Only a .csv extension, in any case, writes CSV. Every other name, including one with
            ' no extension, is written as STF together with the configuration.
            If IO.Path.GetExtension(SaveDialog.FileName).ToLower = ".csv" Then
                m_WidebandFailsafe.DataLog.ToCSV(SaveDialog.FileName)
            Else
                m_WidebandFailsafe.DataLog.ToSTF(SaveDialog.FileName, m_WidebandFailsafe.DeviceConfigurationData)
            End If
            ' The chosen folder is stored and saved, so it opens next time as the starting folder.
            My.Settings.SavePath = IO.Path.GetDirectoryName(SaveDialog.FileName)
            My.Settings.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Nothing is uploaded until the factory values have been read back.
    ''' </summary>
    Public Sub ResetToFactory() Implements IUCDevice.ResetToFactory
        If MsgBox("Reset all settings of the device to their factory defaults?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            m_DeviceDataInitialized = False
            m_GaugeDataInitialized = False
            ' The reset request is queued before the two configuration requests that
            ' DownloadConfiguration adds.
            m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.ResetToFactoryRequest)
            DownloadConfiguration()
        End If
    End Sub

#End Region

End Class
