' Runs the wideband failsafe configuration tab. It reads the device and comms manager from the
' parent form, then drives the screen from three timers. The fast timer polls live data, plots AFR
' or lambda against pressure and moves a cursor. The slow timer shows logger fill, status LED and
' alarm details. The save timer pushes device and gauge settings. A log download clears the shared
' enable flags so polling and uploads stop while the transfer runs. The progress form's cancel
' event ends the download.
Imports System.IO
Imports System.IO.File
Imports GALRILORLogConvertor

Imports System.Drawing

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGauges
Imports DevExpress.XtraGauges.Core

Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Model

Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Base
Imports DevExpress.XtraGauges.Win.Gauges
Imports DevExpress.XtraGauges.Win.Gauges.Digital

Imports Steema.TeeChart
Imports Steema.TeeChart.Styles

Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

    ''' <summary>
    ''' Taken from the parent form on load. It is used to queue outgoing messages and to check
    ''' whether the active device is connected.
    ''' </summary>
    Private WithEvents m_CommsManager As CCommsManager
    ''' <summary>
    ''' The comms manager's active device cast to the failsafe type. The timers read its
    ''' PeriodicData, and the reset and checkbox handlers write its DeviceConfigurationData.
    ''' </summary>
    Private WithEvents m_WidebandFailsafe As CWidebandFailsafe
    Private WithEvents m_Parent As frmConfigurationTool
    Private WithEvents m_LimitToolTip As ToolTip = New ToolTip()

#Region "Graph Drag Global Variables"
    ''' <summary>
    ''' Starts with no series being dragged.
    ''' </summary>
    Private m_eCurrentDragPointSeries As eCurrentDragPointSeries = eCurrentDragPointSeries.None
#End Region

#Region "LED Images"
    ''' <summary>
    ''' Images are loaded once per control instance, and the slow timer swaps them into
    ''' picSystemStatus.
    ''' </summary>
    Dim m_REDLED As Image = My.Resources.led_circle_red_svg_hi
    Dim m_YELLOWLED As Image = My.Resources.led_circle_yellow_svg_hi
    Dim m_GREENLED As Image = My.Resources.led_circle_green_svg_hi
    Dim m_GREYLED As Image = My.Resources.led_circle_grey_svg

    Dim m_GAUGEBAR As Image = My.Resources.gauge_bar
    Dim m_GAUGEDISPLAY As Image = My.Resources.gauge_display
#End Region

#Region "Manual Limit Adjustment"
    Private m_MANUALLIMITADJUSTMENT_AFR As Single = 0.2
    Private m_MANUALLIMITADJUSTMENT_LAMBDA As Single = 0.01

    Private localLimitLineDragOffset As Single = 0.01
    Private localLimitLineDragOffsetAFR As Single = 0.5
    Private localLimitLineDragOffsetLambda As Single = 0.05
#End Region

    Private m_VistaFlag As Boolean = False
    ''' <summary>
    ''' Created with the control and reused for every download. Its CancelDownloadRequest event is
    ''' routed to PiCancelLogDownload.
    ''' </summary>
    Private WithEvents m_frmProgress As New frmProgress

#Region "Threshold Traces"
    ''' <summary>
    ''' Each array has 11 entries, one per entry of localBreakPoints, and each lower value is the
    ''' negative of the matching upper value.
    ''' </summary>
    Private m_UpperAFROffsets() As Integer = {10, 10, 9, 8, 8, 7, 6, 6, 6, 6, 6}
    Private m_LowerAFROffsets() As Integer = {-10, -10, -9, -8, -8, -7, -6, -6, -6, -6, -6}
#End Region

#Region "Thread Safe Sub Flags"
    ''' <summary>
    ''' When True, the fast timer appends a live point on every tick and runs at 50 ms; otherwise it
    ''' runs at 100 ms.
    ''' </summary>
    Private m_LiveGraphPopulate As Boolean = True
#End Region

#Region "Enable Flags"
    ''' <summary>
    ''' Cleared when a download starts, so the fast timer stops requesting data and returns early.
    ''' </summary>
    Private m_POLLINGENABLED As Boolean = True
    ''' <summary>
    ''' Gauge uploads start disabled and device uploads start enabled; the save timer checks each
    ''' flag on its own.
    ''' </summary>
    Dim m_GaugeConfigurationCommsEnabled As Boolean = False
    Dim m_DeviceConfigurationCommsEnabled As Boolean = True
#End Region

#Region "Status Flags"
    Private m_GaugeDataInitialized As Boolean = False
    Private m_DeviceDataInitialized As Boolean = False
    Private m_LastConnectionState As Boolean = False
#End Region

#Region "Mode"
    ''' <summary>
    ''' While either mode is None, the fast timer adds no chart points, and the cursor is placed
    ''' from zero values clamped to the axes.
    ''' </summary>
    Private m_PressureMode As ePressureMode = ePressureMode.None
    Private m_AFRMode As eAFRMode = eAFRMode.None
#End Region

    ''' <summary>
    ''' Eleven pressure breakpoints from -8 to 32 in steps of 4. PiResetGraph loops over this length
    ''' to index the upper and lower limit arrays.
    ''' </summary>
    Private localBreakPoints() As Single = {-8, -4, 0, 4, 8, 12, 16, 20, 24, 28, 32}

    ''' <summary>
    ''' Five ranges shared by the gauge arc.
    ''' </summary>
    Private arcScaleRangePreRed As New ArcScaleRange()
    Private arcScaleRangePreOrg As New ArcScaleRange()
    Private arcScaleRangeGrn As New ArcScaleRange()
    Private arcScaleRangePostOrg As New ArcScaleRange()
    Private arcScaleRangePostRed As New ArcScaleRange()

    ''' <summary>
    ''' The folder path ends with a separator, so GetDirectoryName only strips it, for example
    ''' "...\logs\" becomes "...\logs". If the folder is missing or the check throws, the Personal
    ''' folder is returned instead.
    ''' </summary>
    Public Function GetAEMdataLogFilePath() As String
        Dim DPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\GALRILOR\AEMdata\logs\"
        Try
            If Not IO.Directory.Exists(DPath) Then
                DPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
            End If
        Catch ex As Exception
            DPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
        End Try
        Return IO.Path.GetDirectoryName(DPath)
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CancelDownloadRequestHandler() Handles m_frmProgress.CancelDownloadRequest
        PiCancelLogDownload()
    End Sub

    Private Sub UCWidebandFailsafe_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Seeds the save path only when it is empty, then persists it so later loads keep the
        ' user's choice.
        If My.Settings.SavePath = "" Then
            My.Settings.SavePath = GetAEMdataLogFilePath()
            My.Settings.Save()
        End If

        'Establish references
        m_Parent = Me.Parent.Parent
        ' Depends on m_Parent being set on the line above; the control assumes it sits two levels
        ' below frmConfigurationTool.
        m_CommsManager = m_Parent.m_CommsManager
        m_WidebandFailsafe = CType(m_CommsManager.ActiveDevice, CWidebandFailsafe)

        tabSD.Dock = DockStyle.Fill
        tabSD.SelectedTabPageIndex = 0
        grpConfig.Anchor = System.Windows.Forms.AnchorStyles.Bottom

        PiSetupTeeChart()

        ' Starting interval only; the fast tick later switches between 50 and 100 ms.
        tmrFastRefresh.Interval = 100
        tmrFastRefresh.Enabled = True
        tmrSlowRefresh.Enabled = True
        tmrConfigurationSave.Enabled = True

        Me.Update()

        'Set device connection status
        If (m_CommsManager.ActiveDevice.IsConnected = True) Then
            ' Puts the UI into the connected or disconnected state to match the device at load
            ' time.
            PiHandleDeviceConnect()
        Else
            PiHandleDeviceDisconnect()
        End If

        'Move gauge
        grpGaugeConfig.Parent = tabSD.TabPages(1)

        ' Runs after grpGaugeConfig has been moved onto the second tab page.
        PiSetupGauges(500)
        PiConfigureToolTips()

        ' Set by a substring match on the reported OS description.
        If DetectOS.GetOSPlatVerType.Contains("Vista") Then
            m_VistaFlag = True
        Else
            m_VistaFlag = False
        End If

        ' The reset button and the count labels are shown only while a debugger is attached.
        If System.Diagnostics.Debugger.IsAttached Then
            cmdBL.Visible = True
            lblPointCount.Visible = True
            lblChartCount.Visible = True
        Else
            cmdBL.Visible = False
            lblPointCount.Visible = False
            lblChartCount.Visible = False
        End If

        ' Makes WinForms throw on any access to a control from a thread other than the one that
        ' created it.
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub
    Private Sub cmdTestAlarm_Click(sender As System.Object, e As System.EventArgs) Handles cmdTestAlarm.Click
        ' The slow timer later reports this as alarm source &H4, with no pressure, AFR or RPM
        ' values.
        m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.AlarmTestRequest)
    End Sub
    Private Sub cmdDownloadLog_Click(sender As System.Object, e As System.EventArgs) Handles cmdDownloadLog.Click
        ' Downloads only when more than 5 points are logged; 5 or fewer is reported as an empty
        ' logger.
        If m_WidebandFailsafe.PeriodicData.PointsLogged > 5 Then
            lblPointCount.Text = "0"
            TCAFRPoints.Clear()

            ' Clears the local log so the downloaded points are not appended to an older transfer.
            m_WidebandFailsafe.DataLog.Clear()

            ' Stops config uploads, polling and the save timer so the link carries only download
            ' traffic.
            m_GaugeConfigurationCommsEnabled = False
            m_DeviceConfigurationCommsEnabled = False
            m_POLLINGENABLED = False

            tmrConfigurationSave.Enabled = False

            'Then request transfer
            Me.Cursor = Cursors.WaitCursor
            cmdDownloadLog.Enabled = False
            cmdEraseLog.Enabled = False
            PiDownloadData()

            'Pause
            System.Threading.Thread.Sleep(500)

            'Initialize progress bar
            m_frmProgress.prgDownload.Maximum = m_WidebandFailsafe.PeriodicData.PointsLogged

            ' The progress bar is sized to the logged point count read after the pause, and its
            ' value restarts at zero.
            PiWriteDebug("Ready to receive " & m_frmProgress.prgDownload.Maximum.ToString, False)
            m_frmProgress.prgDownload.Value = 0

            m_frmProgress.Show()
        Else
            MsgBox("The logger is currently empty.")
        End If
    End Sub
    Private Sub cmdSaveLog_Click(sender As System.Object, e As System.EventArgs)
        m_WidebandFailsafe.DataLog.ToCSV("c:\testuser.csv")
    End Sub
    Private Sub cmdEraseLog_Click(sender As System.Object, e As System.EventArgs) Handles cmdEraseLog.Click
        PiClearLoggedData()
    End Sub
    Private Sub cmdBL_Click(sender As System.Object, e As System.EventArgs) Handles cmdBL.Click
        ' After the reset request, the UI is switched to the disconnected state.
        PiResetDevice()
        PiHandleDeviceDisconnect()
    End Sub
    Private Sub cmdAutoScale_Click(sender As System.Object, e As System.EventArgs) Handles cmdAutoScale.Click
        ' Limit lines are redrawn because autoscaling changes the axes they are drawn against.
        PiAutoScaleGraph()
        PiUpdateTChartLimitLines()
    End Sub
    Private Sub cmdRecalculate_Click(sender As System.Object, e As System.EventArgs) Handles cmdRecalculate.Click
        ' Recomputes the limits, then redraws them.
        PiCalculateLimitLines()
        PiUpdateTChartLimitLines()
    End Sub
    Private Sub cmdClearPoints_Click(sender As System.Object, e As System.EventArgs) Handles cmdClearPoints.Click
        TCAFRPoints.Clear()
    End Sub
    Private Sub cmdResetGraph_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetGraph.Click
        PiResetGraph()
    End Sub
    ''' <summary>
    ''' Sets the top of the Y axis to the typical maximum for the current mode; in None mode the
    ''' axis is left unchanged. Then every breakpoint's lower limit is set to the axis minimum and
    ''' its upper limit to the axis maximum. Slopes are recomputed before the redraw because they
    ''' derive from these limits.
    ''' </summary>
    Private Sub PiResetGraph()

        Dim i As Integer
        Dim nLength As Integer

        ' The limit arrays must hold at least as many entries as localBreakPoints (11).
        nLength = localBreakPoints.Length

        If m_AFRMode = eAFRMode.AFR Then
            TChart1.Axes.Left.Maximum = m_TYPICALMAXDISPLAYEDAFR
        ElseIf m_AFRMode = eAFRMode.Lambda Then
            TChart1.Axes.Left.Maximum = m_TYPICALMAXDISPLAYEDLAMBDA
        End If

        With m_WidebandFailsafe
            For i = 0 To nLength - 1
                .DeviceConfigurationData.LowerLimit(i) = TChart1.Axes.Left.Minimum
                .DeviceConfigurationData.UpperLimit(i) = TChart1.Axes.Left.Maximum
            Next i
        End With

        PiComputeLimitSlopes()
        PiUpdateTChartLimitLines()

    End Sub
    ''' <summary>
    ''' Delays are in milliseconds. ShowAlways lets tips appear even when the form is not active.
    ''' </summary>
    Private Sub PiConfigureToolTips()

        'Setup tool tip
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 1000
        ToolTip1.ReshowDelay = 500
        ToolTip1.ShowAlways = True
        ToolTip1.SetToolTip(cmdAutoScale, "Scales graph to best resolution")
        ToolTip1.SetToolTip(cmdRecalculate, "Automatically creates a best suggested limit configuration")
        ToolTip1.SetToolTip(cmdClearPoints, "Clears all data points from graph")
        ToolTip1.SetToolTip(cmdResetGraph, "Resets limit lines to min and max")
        ToolTip1.SetToolTip(cmdDownloadLog, "Download and save data from logger")
        ToolTip1.SetToolTip(cmdEraseLog, "Clears all saved data from logger")
        ToolTip1.SetToolTip(cmdTestAlarm, "Simulates an alarm condition to test output configuration")
        ToolTip1.SetToolTip(nudGuardTime, "Period of time AFR / Lambda data points must occur outside the limit lines before an alarm condition is triggered")
        ToolTip1.SetToolTip(nudAlarmResetTime, "Period of time AFR / Lambda must return back to the normal range before the alarm will reset")
        ToolTip1.SetToolTip(cboLSAlarmOn, "Select to turn the ground output on or off when alarm is triggered")
        ToolTip1.SetToolTip(cboPulsesPerRev, "Number of pulses per crankshaft rotation")
        ToolTip1.SetToolTip(cboAFRScale, "Selects the scale of Y axis")
        ToolTip1.SetToolTip(cboPressScale, "Selects the scale of X axis")
        ToolTip1.SetToolTip(GaugeControl1, "Color of each LEDs is shown here ")
        ToolTip1.Active = True
    End Sub
    Private Sub chkDisableReset_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDisableReset.CheckedChanged
        'User has requested that the reset be disabled
        If (chkDisableReset.Checked = True) Then
            nudAlarmResetTime.Enabled = False
            Label11.Enabled = False
            ' When the box is checked, the device gets the disable sentinel instead of the spinner
            ' value. Unchecking restores the spinner value converted to UInt16.
            m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime = CWidebandFailsafe.ALARMRESETDISABLEVALUE
        Else
            nudAlarmResetTime.Enabled = True
            Label11.Enabled = True
            m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime = Convert.ToUInt16(nudAlarmResetTime.Value)
        End If
    End Sub


    Private Sub tmrConfigurationSave_Tick(sender As System.Object, e As System.EventArgs) Handles tmrConfigurationSave.Tick
        ' Settings are pushed on every tick while the flags allow it; a log download clears both
        ' flags.
        If (m_DeviceConfigurationCommsEnabled = True) Then
            PiSetDeviceConfigurationValues()
            PiUploadConfiguration()
        End If

        If (m_GaugeConfigurationCommsEnabled = True) Then
            PiSetGaugeConfiguration()
            PiUploadGaugeConfiguration()
        End If
    End Sub

    Private Sub tmrSlowRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSlowRefresh.Tick
        ' The percentage treats m_MAXPAGECOUNT (15104) logged points as a full logger, e.g. 7552
        ' points shows as 50.0%.
        prgLogger.Value = m_WidebandFailsafe.PeriodicData.PointsLogged / m_MAXPAGECOUNT * 100
        ' The label divides as Double to keep one decimal place, while the progress bar gets the
        ' same ratio rounded to a whole number by the implicit conversion.
        lblLogger.Text = (CDbl(m_WidebandFailsafe.PeriodicData.PointsLogged) / m_MAXPAGECOUNT * 100).ToString("N1") + "%"

        ' Any other status value leaves the LED and the text as they were.
        Select Case m_WidebandFailsafe.PeriodicData.SystemStatus
            Case CWidebandFailsafe.eSystemStatus.Alarm
                picSystemStatus.BackgroundImage = m_REDLED
                lblSystemStatus.Text = "Alarm Triggered!"
            Case CWidebandFailsafe.eSystemStatus.Ready
                picSystemStatus.BackgroundImage = m_GREENLED
                lblSystemStatus.Text = "System Ready"
            Case CWidebandFailsafe.eSystemStatus.Offline
                picSystemStatus.BackgroundImage = m_GREYLED
                lblSystemStatus.Text = "Offline"
        End Select

        ' Codes &H1 to &H3 show the pressure, AFR and RPM captured at the alarm, while &H0 and &H4
        ' show N/A. Any other code leaves the labels unchanged.
        Select Case m_WidebandFailsafe.PeriodicData.AlarmSource
            Case &H0
                lblAlarmSource.Text = "No Alarm"
                lblPressure.Text = "N/A"
                lblAlarmAFR.Text = "N/A"
                lblAlarmRPM.Text = "N/A"
            Case &H1
                lblAlarmSource.Text = "Low AFR"
                lblPressure.Text = m_WidebandFailsafe.PeriodicData.AlarmPressure.ToString("N2")
                lblAlarmAFR.Text = m_WidebandFailsafe.PeriodicData.AlarmAFR.ToString("N2")
                lblAlarmRPM.Text = m_WidebandFailsafe.PeriodicData.AlarmRPM.ToString
            Case &H2
                lblAlarmSource.Text = "High AFR"
                lblPressure.Text = m_WidebandFailsafe.PeriodicData.AlarmPressure.ToString("N2")
                lblAlarmAFR.Text = m_WidebandFailsafe.PeriodicData.AlarmAFR.ToString("N2")
                lblAlarmRPM.Text = m_WidebandFailsafe.PeriodicData.AlarmRPM.ToString
            Case &H3
                lblAlarmSource.Text = "UEGO Sensor"
                lblPressure.Text = m_WidebandFailsafe.PeriodicData.AlarmPressure.ToString("N2")
                lblAlarmAFR.Text = m_WidebandFailsafe.PeriodicData.AlarmAFR.ToString("N2")
                lblAlarmRPM.Text = m_WidebandFailsafe.PeriodicData.AlarmRPM.ToString
            Case &H4
                lblAlarmSource.Text = "Alarm Test"
                lblPressure.Text = "N/A"
                lblAlarmAFR.Text = "N/A"
                lblAlarmRPM.Text = "N/A"
        End Select

        chkDisableReset.Visible = True

        lblChartCount.Text = m_WidebandFailsafe.PeriodicData.PointsLogged.ToString

        ' Need to remove the caret 
        HideCaret(nudGuardTime.Controls(1).Handle)
        ' Controls(1) of a WinForms NumericUpDown is its edit box, so the caret is hidden in the
        ' text field itself.
        HideCaret(nudAlarmResetTime.Controls(1).Handle)

    End Sub

    Private Sub tmrFastRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrFastRefresh.Tick

        Dim nPressure As Single
        Dim nAFR As Single

        ' Any exception is swallowed, so a failing tick simply ends and the next tick tries again.
        Try

            With m_WidebandFailsafe
                ' A request is queued on every tick, and the values shown come from whatever
                ' PeriodicData already holds. When the device is disconnected or polling is off,
                ' the tick exits before touching the chart, so points and cursor freeze.
                If (m_CommsManager.ActiveDevice.IsConnected And m_POLLINGENABLED = True) Then
                    'User control has requested data.                
                    m_CommsManager.QueueTxMessage(SDTxMessages.eTxMessageID.PeriodicDataRequest)
                Else
                    Exit Sub
                End If

                ' A negative RPM leaves the previous label text in place.
                If (.PeriodicData.RPM >= 0) Then lblRPM.Text = .PeriodicData.RPM.ToString("N0")

                If (m_LiveGraphPopulate = True) Then
                    ' A rolling window: once the count reaches m_MAXCHARTPOINTS, the oldest point
                    ' is removed before the new one is added, so the count stays at that maximum.
                    If TCAFRPoints.Count >= m_MAXCHARTPOINTS Then TCAFRPoints.Delete(0)

                    ' Bar modes plot Pressure_BAR and the inHg/PSI modes plot Pressure_PSIg_InHg.
                    ' The Y value is AFR or lambda depending on m_AFRMode.
                    If m_PressureMode = ePressureMode.Bar Or m_PressureMode = ePressureMode.VACbar Then
                        If (m_AFRMode = eAFRMode.AFR) Then
                            TCAFRPoints.Add(.PeriodicData.Pressure_BAR, .PeriodicData.AFR)
                        ElseIf (m_AFRMode = eAFRMode.Lambda) Then
                            TCAFRPoints.Add(.PeriodicData.Pressure_BAR, .PeriodicData.Lambda)
                        End If
                    ElseIf m_PressureMode = ePressureMode.inHgPSIg Or m_PressureMode = ePressureMode.VACinHg Then
                        If (m_AFRMode = eAFRMode.AFR) Then
                            TCAFRPoints.Add(.PeriodicData.Pressure_PSIg_InHg, .PeriodicData.AFR)
                        ElseIf (m_AFRMode = eAFRMode.Lambda) Then
                            TCAFRPoints.Add(.PeriodicData.Pressure_PSIg_InHg, .PeriodicData.Lambda)
                        End If
                    End If

                    ' Live plotting doubles the polling rate.
                    tmrFastRefresh.Interval = 50
                Else
                    tmrFastRefresh.Interval = 100
                End If

                ' Gauges are refreshed only while the third tab (index 2) is selected.
                If tabSD.SelectedTabPageIndex = 2 Then
                    PiUpdateGauges()
                End If

                ' The cursor series is cleared each tick, so it only ever holds the current
                ' reading.
                TCCursor.Clear()
                If m_PressureMode = ePressureMode.inHgPSIg Or m_PressureMode = ePressureMode.VACinHg Then
                    If (m_AFRMode = eAFRMode.AFR) Then
                        TCAnnotation.Text = "AFR: " & .PeriodicData.AFR.ToString("N1") & vbNewLine & "Pressure: " & .PeriodicData.Pressure_PSIg_InHg.ToString("N1")
                        nPressure = .PeriodicData.Pressure_PSIg_InHg
                        nAFR = .PeriodicData.AFR
                    ElseIf (m_AFRMode = eAFRMode.Lambda) Then
                        TCAnnotation.Text = "Lambda: " & .PeriodicData.Lambda.ToString("N2") & vbNewLine & "Pressure: " & .PeriodicData.Pressure_PSIg_InHg.ToString("N1")
                        nPressure = .PeriodicData.Pressure_PSIg_InHg
                        nAFR = .PeriodicData.Lambda
                    End If
                ElseIf m_PressureMode = ePressureMode.Bar Or m_PressureMode = ePressureMode.VACbar Then
                    If (m_AFRMode = eAFRMode.AFR) Then
                        TCAnnotation.Text = "AFR: " & .PeriodicData.AFR.ToString("N1") & vbNewLine & "Pressure: " & .PeriodicData.Pressure_BAR.ToString("N2")
                        nPressure = .PeriodicData.Pressure_BAR
                        nAFR = .PeriodicData.AFR
                    ElseIf (m_AFRMode = eAFRMode.Lambda) Then
                        TCAnnotation.Text = "Lambda: " & .PeriodicData.Lambda.ToString("N2") & vbNewLine & "Pressure: " & .PeriodicData.Pressure_BAR.ToString("N2")
                        nPressure = .PeriodicData.Pressure_BAR
                        nAFR = .PeriodicData.Lambda
                    End If
                End If

                ' Only pressure is clamped. For example, with a bottom axis of 0 to 2 bar, a
                ' reading of 2.5 is drawn at 2 as a coral right triangle, and a reading of -0.3 is
                ' drawn at 0 as a left triangle. In-range readings use a white diagonal cross.
                If nPressure < TChart1.Axes.Bottom.Minimum Then
                    nPressure = TChart1.Axes.Bottom.Minimum
                    TCCursor.Pointer.Style = PointerStyles.LeftTriangle
                    TCCursor.Pointer.Pen.Color = Color.LightCoral
                ElseIf nPressure > TChart1.Axes.Bottom.Maximum Then
                    nPressure = TChart1.Axes.Bottom.Maximum
                    TCCursor.Pointer.Style = PointerStyles.RightTriangle
                    TCCursor.Pointer.Pen.Color = Color.LightCoral
                Else
                    TCCursor.Pointer.Style = PointerStyles.DiagCross
                    TCCursor.Pointer.Pen.Color = Color.FromArgb(255, 255, 255)
                End If

                TCCursor.Add(nPressure, nAFR)
            End With
        Catch ex As Exception

        End Try



    End Sub
End Class
