' Lays out the chart, side panel, group boxes and gauge-configuration widgets from the parent's
' current size, and switches chart axes and breakpoint sets when a pressure or AFR scale is
' picked. Resizes and tab changes both go through PiHandleResize, which places the chart first,
' then the panels anchored to its edges, then children inside their groups. The scale handlers
' write the shared fields m_PressureMode, m_AFRMode, localBreakPoints and
' localLimitLineDragOffset, which PiGetDeviceConfigurationValues also sets when it loads device
' data. The configuration-save timer is enabled only at the end of that load.
Imports System.Drawing.Printing
Imports MIVONEX.CommonUtilities
Imports DevExpress.XtraEditors
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Imports DevComponents.DotNetBar
Imports GALRILOR.USB
Imports GALRILOR.Emerald4

Imports DevExpress.XtraGauges.Core.Base

Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

#Region "Events"

    ''' <summary>
    ''' Every size and position here is derived from values set earlier in the same pass, so the
    ''' order of blocks matters. Moving a block above the block it reads from makes it use the
    ''' bounds left over from the previous layout.
    ''' </summary>
    Private Sub PiHandleResize()

        ' Pixel spacing between the gauge-configuration columns; four gaps are subtracted before
        ' the width is split into three.
        Dim Gap = 5

        '------------------------------------
        'Given no space to the right of the plot
        '------------------------------------
        TChart1.Height = TChart1.Parent.Height - grpConfig.Height - grpRPM.Height - 30
        ' The chart takes the parent width minus the side panel and 5 px, so TableLayoutPanel1
        ' fits just to its right.
        TChart1.Width = TChart1.Parent.Width - TableLayoutPanel1.Width - 5

        '------------------------------------
        'Position it next to the plot
        '------------------------------------
        TableLayoutPanel1.Top = TChart1.Top
        ' The side panel is glued to the chart's right edge and made 10 px taller than the chart.
        TableLayoutPanel1.Left = TChart1.Right
        TableLayoutPanel1.Height = TChart1.Height + 10

        '------------------------------------
        'Position BELOW plot
        '------------------------------------
        grpRPM.Top = TChart1.Bottom + 10
        grpRPM.Left = TChart1.Left
        ' Both lower groups take 65% of the parent width, e.g. a parent 1000 px wide gives 650 px.
        grpRPM.Width = TChart1.Parent.Width * 0.65

        grpConfig.Top = grpRPM.Bottom + 10
        grpConfig.Left = TChart1.Parent.Width / 2 - grpConfig.Width / 2
        ' The RPM group, 10 px spacing and config group together match grpAlarmStatus's height,
        ' which sits beside them at the same Top; e.g. alarm 300 and RPM 100 give config 190.
        grpConfig.Height = grpAlarmStatus.Height - grpRPM.Height - 10

        ' The final Left set here puts the config group flush with the chart, in line with grpRPM
        ' above it.
        grpConfig.Left = TChart1.Left
        grpConfig.Width = TChart1.Parent.Width * 0.65

        ' tableAlarm is a child of grpConfig, so these offsets are relative to the group and
        ' centre the table in it.
        tableAlarm.Top = (grpConfig.Height - tableAlarm.Height) / 2
        tableAlarm.Left = (grpConfig.Width - tableAlarm.Width) / 2

        ' The alarm status group fills the width left over beside the config group, e.g. parent
        ' 1000 and config 650 give 340, starting 5 px right of config.
        grpAlarmStatus.Width = TChart1.Parent.Width - grpConfig.Width - 10
        grpAlarmStatus.Top = grpRPM.Top
        grpAlarmStatus.Left = grpConfig.Right + 5
        ' The annotation sits 120 px in from the chart's right side and 80 px above its vertical
        ' middle.
        TCAnnotation.Left = TChart1.Width - 120
        TCAnnotation.Top = TChart1.Height / 2 - 80
        ' The two scale groups overlay the lower-right of the chart just left of the side panel,
        ' with pressure stacked 2 px above AFR.
        grpAFRScale.Left = TableLayoutPanel1.Left - grpAFRScale.Width - 2
        grpAFRScale.Top = TableLayoutPanel1.Bottom - grpAFRScale.Height - 20

        grpPressScale.Left = TableLayoutPanel1.Left - grpPressScale.Width - 2
        grpPressScale.Top = grpAFRScale.Top - grpPressScale.Height - 2

        '---------------------------------------------------------------
        'Size/Position Groupboxes
        '---------------------------------------------------------------
        grpDisplayOption.Width = (grpGaugeConfig.Width - Gap * 4) / 3
        ' Three equal columns: display options, alarm-flash/dimmer stacked, then LED colour. E.g.
        ' a width of 620 gives (620 - 20) / 3 = 200 each.
        grpAlarmFlash.Width = grpDisplayOption.Width
        grpDimmer.Width = grpAlarmFlash.Width

        ' Dimmer and alarm flash share the middle column; dimmer is placed under alarm flash
        ' further down.
        grpDimmer.Left = grpDisplayOption.Right + Gap
        grpAlarmFlash.Left = grpDimmer.Left

        grpLEDColor.Width = grpDisplayOption.Width
        grpLEDColor.Left = grpAlarmFlash.Right + 5

        grpDisplayOption.Height = grpGaugeConfig.Height - 10
        grpAlarmFlash.Height = grpGaugeConfig.Height * 0.5
        ' LED colour takes 0.595 of the height; grpLEDView fills the space below it.
        grpLEDColor.Height = grpGaugeConfig.Height * 0.7 * 0.85
        ' Dimmer gets the rest of the middle column, e.g. height 400 gives flash 200 and dimmer
        ' 400 - 200 - 20 = 180.
        grpDimmer.Height = grpGaugeConfig.Height - grpAlarmFlash.Height - 4 * Gap

        grpDisplayOption.Top = grpGaugeConfig.Top + Gap
        grpLEDColor.Top = grpDisplayOption.Top
        grpAlarmFlash.Top = grpDisplayOption.Top
        grpDimmer.Top = grpAlarmFlash.Bottom + 5
        '---------------------------------------------------------------------
        'Slider Pre-Red
        '---------------------------------------------------------------------
        rangePreRedLED.Top = (grpLEDColor.Height / 6) + rangePreRedLED.Height / 2 - 20
        ' Each row's name label sits 2 px above its slider, and its min/max labels share that Top.
        lblPreRedLED.Top = rangePreRedLED.Top - lblPreRedLED.Height - 2
        lblPreRedLED.Left = 15
        lblPreRedLEDMin.Top = lblPreRedLED.Top
        lblPreRedLEDMax.Top = lblPreRedLED.Top

        ' Min and max labels are chained to the right of the name label; the later rows copy these
        ' Left values so the columns line up.
        lblPreRedLEDMin.Left = lblPreRedLED.Right + 10
        lblPreRedLEDMax.Left = lblPreRedLEDMin.Right + 15

        rangePreRedLED.Left = lblPreRedLED.Left
        rangePreRedLED.Width = grpLEDColor.Width - 20

        cbPreRedLED.Top = lblPreRedLED.Top
        ' The checkbox follows the max label; the other rows reuse this Left.
        cbPreRedLED.Left = lblPreRedLEDMax.Right + 15
        '-----------------------------------------------------------------------
        'Slider Pre-Orange
        '-----------------------------------------------------------------------
        rangePreOrgLED.Top = (grpLEDColor.Height / 6) * 2 + rangePreOrgLED.Height / 2 - 20
        lblPreOrgLED.Top = rangePreOrgLED.Top - lblPreOrgLED.Height - 2
        lblPreOrgLEDMin.Top = lblPreOrgLED.Top
        lblPreOrgLEDMax.Top = lblPreOrgLED.Top
        lblPreOrgLED.Left = lblPreRedLED.Left
        lblPreOrgLEDMin.Left = lblPreRedLEDMin.Left
        lblPreOrgLEDMax.Left = lblPreRedLEDMax.Left

        rangePreOrgLED.Left = lblPreOrgLED.Left
        rangePreOrgLED.Width = grpLEDColor.Width - 20

        cbPreOrgLED.Top = lblPreOrgLED.Top
        cbPreOrgLED.Left = cbPreRedLED.Left
        '----------------------------------------------------------------------
        'Slider Green
        '----------------------------------------------------------------------
        rangeGrnLED.Top = (grpLEDColor.Height / 6) * 3 + rangeGrnLED.Height / 2 - 20
        lblGrnLED.Top = rangeGrnLED.Top - lblGrnLED.Height - 2
        lblGrnLEDMin.Top = lblGrnLED.Top
        lblGrnLEDMax.Top = lblGrnLED.Top
        lblGrnLED.Left = lblPreRedLED.Left
        lblGrnLEDMin.Left = lblPreRedLEDMin.Left
        lblGrnLEDMax.Left = lblPreRedLEDMax.Left

        rangeGrnLED.Left = lblGrnLED.Left
        rangeGrnLED.Width = grpLEDColor.Width - 20

        '-----------------------------------------------------------------------
        'Slider Post-Org
        '-----------------------------------------------------------------------
        rangePostOrgLED.Top = (grpLEDColor.Height / 6) * 4 + rangePostOrgLED.Height / 2 - 20
        lblPostOrgLED.Top = rangePostOrgLED.Top - lblPostOrgLED.Height - 2
        lblPostOrgLEDMin.Top = lblPostOrgLED.Top
        lblPostOrgLEDMax.Top = lblPostOrgLED.Top
        lblPostOrgLED.Left = lblPreRedLED.Left
        lblPostOrgLEDMin.Left = lblPreRedLEDMin.Left
        lblPostOrgLEDMax.Left = lblPreRedLEDMax.Left

        rangePostOrgLED.Left = lblPostOrgLED.Left
        rangePostOrgLED.Width = grpLEDColor.Width - 20

        cbPostOrgLED.Top = lblPostOrgLED.Top
        cbPostOrgLED.Left = cbPreRedLED.Left

        '-----------------------------------------------------------------------
        'Slider Post-Red
        '-----------------------------------------------------------------------
        rangePostRedLED.Top = (grpLEDColor.Height / 6) * 5 + rangePostRedLED.Height / 2 - 20
        lblPostRedLED.Top = rangePostRedLED.Top - lblPostRedLED.Height - 2
        lblPostRedLEDMin.Top = lblPostRedLED.Top
        lblPostRedLEDMax.Top = lblPostRedLED.Top
        lblPostRedLED.Left = lblPreRedLED.Left
        lblPostRedLEDMin.Left = lblPreRedLEDMin.Left
        lblPostRedLEDMax.Left = lblPreRedLEDMax.Left

        rangePostRedLED.Left = lblPostRedLED.Left
        rangePostRedLED.Width = grpLEDColor.Width - 20

        cbPostRedLED.Top = lblPostRedLED.Top
        cbPostRedLED.Left = cbPreRedLED.Left
        grpLEDView.Width = grpLEDColor.Width
        ' The LED preview fills the gauge-config height left under grpLEDColor, less 20 px, and
        ' starts 5 px below it.
        grpLEDView.Height = grpGaugeConfig.Height - grpLEDColor.Height - 20
        grpLEDView.Left = grpLEDColor.Left
        grpLEDView.Top = grpLEDColor.Bottom + 5
        ' The preview gauge is centred in grpLEDView and nudged 10 px down.
        GaugeControl1.Left = grpLEDView.Width / 2 - GaugeControl1.Width / 2
        GaugeControl1.Top = grpLEDView.Height / 2 - GaugeControl1.Height / 2 + 10

        ' localCenter is an Integer reused as scratch for several groups, so each halved width or
        ' height is rounded when it is stored.
        Dim localCenter As Integer = grpDisplayOption.Width / 2
        sliderRed.Left = localCenter - sliderRed.Width / 2
        sliderGreen.Left = localCenter - sliderGreen.Width / 2
        sliderBlue.Left = localCenter - sliderBlue.Width / 2
        sliderIntensity.Left = localCenter - sliderIntensity.Width / 2
        lblPresets.Left = localCenter - lblPresets.Width / 2
        RadioGroup1.Left = localCenter - RadioGroup1.Width / 2

        ' The flash-type radio and its label are hidden on every resize, although they are still
        ' positioned below.
        radioFlashType.Visible = False
        lblFlash.Visible = False

        localCenter = grpAlarmFlash.Height / 2
        ' lblDisplay.Top is only recomputed further down in this method, so these rows take the
        ' value it held before this pass.
        lblFlash.Top = lblDisplay.Top
        radioFlashType.Top = lblFlash.Bottom + grpDisplayOption.Height * 0.02

        localCenter = grpAlarmFlash.Width / 2
        radioFlashType.Left = localCenter - radioFlashType.Width / 2
        lblFlash.Left = localCenter - lblFlash.Width / 2

        lblSpeed.Left = localCenter - lblSpeed.Width / 2
        ' The speed radio shares the flash-type radio's Left and Top, which is 2% of the
        ' display-option height below lblFlash.
        radioFlashSpeed.Left = radioFlashType.Left

        lblSpeed.Top = lblDisplay.Top
        radioFlashSpeed.Top = lblFlash.Bottom + grpDisplayOption.Height * 0.02

        '---------------------------------------------------------------------
        '   Position the Dimmer Radio-Button
        '---------------------------------------------------------------------
        localCenter = grpDimmer.Width / 2
        ' The dimmer radio is centred on both axes of its group.
        radioDimmer.Left = localCenter - radioDimmer.Width / 2
        localCenter = grpDimmer.Height / 2
        radioDimmer.Top = localCenter - radioDimmer.Height / 2

        '---------------------------------------------------------------------
        'Position the Display Setting Labels
        '---------------------------------------------------------------------
        localCenter = grpDisplayOption.Width / 2
        lblDisplay.Left = localCenter - lblDisplay.Width / 2
        ' The display label sits 10% down the group; the bar-graph label sits at 50% and 10 px
        ' right of centre.
        lblDisplay.Top = grpDisplayOption.Top + grpDisplayOption.Height * 0.1

        lblBarGraph.Left = localCenter - lblBarGraph.Width / 2 + 10
        lblBarGraph.Top = grpDisplayOption.Top + grpDisplayOption.Height * 0.5


        '---------------------------------------------------------------------
        '   Center the bitmap pictoures to line up with the radio buttons
        '---------------------------------------------------------------------
        picLED.Top = lblDisplay.Top - picLED.Height / 2 + lblDisplay.Height / 2
        ' Each picture sits left of its label with their vertical midlines matched: picture top =
        ' label top + (label height - picture height) / 2.
        picLED.Left = lblDisplay.Left - picLED.Width - 10

        picBarGraph.Top = lblBarGraph.Top - picBarGraph.Height / 2 + lblBarGraph.Height / 2
        picBarGraph.Left = picLED.Left

        '---------------------------------------------------------------------
        '   Center the radio buttons
        '---------------------------------------------------------------------
        radioDisplay.Left = localCenter - radioDisplay.Width / 2
        ' Each radio sits below its picture by 4% of the group height, centred in the column.
        radioDisplay.Top = picLED.Bottom + grpDisplayOption.Height * 0.04

        radioBarGraph.Left = localCenter - radioBarGraph.Width / 2
        radioBarGraph.Top = picBarGraph.Bottom + grpDisplayOption.Height * 0.04

        '---------------------------------------------------------------------
        '   Position the Gauge Faceplate
        '---------------------------------------------------------------------
        grpFaceplateColor.Width = grpLiveGauges.Width * 0.2
        ' The faceplate group takes the middle fifth of the live-gauges width, from 40% to 60%,
        ' and half its height.
        grpFaceplateColor.Left = grpLiveGauges.Width * 0.4
        grpFaceplateColor.Height = grpLiveGauges.Height * 0.5

        localCenter = grpFaceplateColor.Width / 2
        radioFaceplateColor.Left = localCenter - radioFaceplateColor.Width / 2

        ' The live-gauges group grows if it is less than 20 px taller than the faceplate group.
        If grpLiveGauges.Height < (grpFaceplateColor.Height + 20) Then
            grpLiveGauges.Height = grpFaceplateColor.Height + 20
        End If

        '----------------------------------------------------
        localCenter = grpLiveGauges.Width * 0.4 - 20

        ' The gauge side is the smaller of height - 20 and 40% of width - 40. E.g. width 800 and
        ' height 300: 300 > 280, so 280. With width 500: 180 gives 160. Gauges are kept square.
        If localCenter > (grpLiveGauges.Height - 20) Then
            gaugeAFR.Width = grpLiveGauges.Height - 20
        Else
            gaugeAFR.Width = localCenter - 20
        End If
        gaugeAFR.Height = gaugeAFR.Width

        gaugePressure.Width = gaugeAFR.Width
        gaugePressure.Height = gaugePressure.Width

        ' The two grpLiveGauges.Left terms cancel, so Left = group width - gauge width -
        ' gaugeAFR.Left. This mirrors the AFR gauge's left margin on the right, e.g. 800 - 280 -
        ' 20 = 500.
        gaugePressure.Left = grpLiveGauges.Left + grpLiveGauges.Width - (gaugePressure.Width + (grpLiveGauges.Left + gaugeAFR.Left))

    End Sub

#End Region

    ''' <summary>
    ''' Re-lays out, then chooses which traffic runs. Config tab: device comms and polling, save
    ''' timer at 1 s. Gauge tab: gauge comms only, at 500 ms. Status tab: polling only, with the
    ''' timer interval unchanged. Any other index leaves the flags as they were.
    ''' </summary>
    Private Sub tabSD_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabSD.SelectedPageChanged
        PiHandleResize()
        Select Case tabSD.SelectedTabPageIndex
            Case 0 'Config
                m_GaugeConfigurationCommsEnabled = False
                m_DeviceConfigurationCommsEnabled = True
                m_POLLINGENABLED = True
                tmrConfigurationSave.Interval = 1000

            Case 1 'Gauge
                m_GaugeConfigurationCommsEnabled = True
                m_DeviceConfigurationCommsEnabled = False
                m_POLLINGENABLED = False
                tmrConfigurationSave.Interval = 500

            Case 2 'Status,RT
                m_GaugeConfigurationCommsEnabled = False
                m_DeviceConfigurationCommsEnabled = False
                m_POLLINGENABLED = True

        End Select
    End Sub


    Private Sub UCWidebandFailsafe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PiHandleResize()
    End Sub

    Private Sub cboPressScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPressScale.SelectedIndexChanged

        ' The previous mode decides below whether the plotted points must be discarded.
        Dim localOldPressureMode = m_PressureMode

        ' SelectedIndex is compared with ePressureMode values, so the combo's item order must
        ' follow that enumeration.
        If cboPressScale.SelectedIndex = ePressureMode.inHgPSIg Then
            TChart1.Axes.Bottom.Maximum = m_MAXDISPLAYEDPRESSURE_PSI
            TChart1.Axes.Bottom.Minimum = m_MINDISPLAYEDPRESSURE_PSI
            TChart1.Axes.Bottom.Increment = 4
            TChart1.Axes.Bottom.Title.Caption = "Pressure (InHg + PSIg)"
            Label12.Text = "Alarm Press (InHg + PSIg):"
            ' Picks the breakpoint set stored in the same units as the new axis, so limit lines
            ' and axis agree.
            localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsPSIg_InHg
            m_PressureMode = ePressureMode.inHgPSIg

        ElseIf cboPressScale.SelectedIndex = ePressureMode.Bar Then

            TChart1.Axes.Bottom.Maximum = m_MAXDISPLAYEDPRESSURE_BAR
            TChart1.Axes.Bottom.Minimum = m_MINDISPLAYEDPRESSURE_BAR
            TChart1.Axes.Bottom.Increment = 0.3F
            TChart1.Axes.Bottom.Title.Caption = "Pressure (Bar)"
            Label12.Text = "Alarm Press (Bar):"
            localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsBAR
            m_PressureMode = ePressureMode.Bar

        ElseIf cboPressScale.SelectedIndex = ePressureMode.VACinHg Then

            TChart1.Axes.Bottom.Maximum = m_MAXDISPLAYEDPRESSURE_VACInHg
            TChart1.Axes.Bottom.Minimum = m_MINDISPLAYEDPRESSURE_VACInHg
            TChart1.Axes.Bottom.Increment = 3
            TChart1.Axes.Bottom.Title.Caption = "Pressure (Vacuum in InHg)"
            Label12.Text = "Alarm Press (VAC in InHg):"
            localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsVACInHg
            m_PressureMode = ePressureMode.VACinHg

        ElseIf cboPressScale.SelectedIndex = ePressureMode.VACbar Then

            TChart1.Axes.Bottom.Maximum = m_MAXDISPLAYEDPRESSURE_VACBar
            TChart1.Axes.Bottom.Minimum = m_MINDISPLAYEDPRESSURE_VACBar
            TChart1.Axes.Bottom.Increment = 0.1
            TChart1.Axes.Bottom.Title.Caption = "Pressure (Vacuum in Bar)"
            Label12.Text = "Alarm Press (VAC in Bar):"
            localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsVACBar
            m_PressureMode = ePressureMode.VACbar
        End If


        ' Points are cleared and the graph reset only when the previous mode was non-negative.
        ' While m_PressureMode still holds a negative value, the first selection just sets up the
        ' axis.
        If localOldPressureMode >= 0 Then
            TCAFRPoints.Clear()
            PiResetGraph()
        End If


    End Sub

    Private Sub cboAFRScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAFRScale.SelectedIndexChanged
        ' Works like the pressure handler, but on the left axis, with a drag offset for the limit
        ' line in each unit.
        Dim localOldAFRMode = m_AFRMode

        If cboAFRScale.SelectedIndex = eAFRMode.AFR Then
            TChart1.Axes.Left.Title.Caption = "Air to Fuel Ratio"
            TChart1.Axes.Left.Increment = 1
            TChart1.Axes.Left.Maximum = m_TYPICALMAXDISPLAYEDAFR
            TChart1.Axes.Left.Minimum = m_MINDISPLAYEDAFR

            TCAFRPoints.Title = "AFR vs Pressure"
            Label13.Text = "Alarm AFR:"
            localLimitLineDragOffset = localLimitLineDragOffsetAFR

            m_AFRMode = eAFRMode.AFR
        ElseIf cboAFRScale.SelectedIndex = eAFRMode.Lambda Then
            TChart1.Axes.Left.Title.Caption = "Lambda"
            ' 0.06802721088435375 equals 1/14.7, so one lambda gridline matches one AFR unit on
            ' the AFR axis, and the maximum is 18.5/14.7, the AFR maximum in lambda.
            TChart1.Axes.Left.Increment = 0.06802721088435375
            TChart1.Axes.Left.Maximum = m_TYPICALMAXDISPLAYEDLAMBDA
            TChart1.Axes.Left.Minimum = m_MINDISPLAYEDLAMBDA

            TCAFRPoints.Title = "Lambda vs Pressure"
            Label13.Text = "Alarm Lambda:"
            localLimitLineDragOffset = localLimitLineDragOffsetLambda
            m_AFRMode = eAFRMode.Lambda
        End If

        ' Same guard as for pressure: a negative previous mode leaves the series and graph
        ' untouched.
        If localOldAFRMode >= 0 Then
            TCAFRPoints.Clear()
            PiResetGraph()
        End If

    End Sub

    ''' <summary>
    ''' Version arrives as major + minor / 100, so major 2 and minor 2 give 2.02 and pass, while
    ''' minor 1 gives 2.01 and shows the warning.
    ''' </summary>
    Private Sub PiCheckSupportedVersion(ByVal Version As Single)
        If Version < 2.02F Then
            MsgBox("You must immediately update to firmware version v2.2 or later or you may experience unexpected operation." & vbCrLf & vbCrLf & _
                   "Select Tools->Update Firmware", MsgBoxStyle.OkOnly, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Fills the controls from the device's configuration data. Several assignments here fire the
    ''' scale handlers above, so the order of these steps matters.
    ''' </summary>
    Private Sub PiGetDeviceConfigurationValues()
        Try

            ' Set before anything can throw, so it stays True even when loading fails below.
            m_DeviceDataInitialized = True
            Dim localVersion As String

            ' The minor number is not zero-padded, so major 2 and minor 5 display as "v2.5" while
            ' the numeric check uses 2.05.
            localVersion = "v" & m_WidebandFailsafe.DeviceConfigurationData.MajorVersion.ToString & "." & m_WidebandFailsafe.DeviceConfigurationData.MinorVersion.ToString
            m_WidebandFailsafe.SetVersion(localVersion)

            PiCheckSupportedVersion(m_WidebandFailsafe.DeviceConfigurationData.MajorVersion + (m_WidebandFailsafe.DeviceConfigurationData.MinorVersion / 100))


            nudGuardTime.Value = m_WidebandFailsafe.DeviceConfigurationData.GuardTime
            ' 99 stands for a disabled reset, which no spinner value can hold.
            If m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime <> CWidebandFailsafe.ALARMRESETDISABLEVALUE Then nudAlarmResetTime.Value = m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime
            ' The checkbox mirrors the disabled value.
            chkDisableReset.Checked = (m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime = CWidebandFailsafe.ALARMRESETDISABLEVALUE)

            ' OutputWhenStatusIsLow maps to item 0; any other polarity maps to item 1.
            If m_WidebandFailsafe.DeviceConfigurationData.LSInvert = ePolarity.OutputWhenStatusIsLow Then
                cboLSAlarmOn.SelectedIndex = 0
            Else
                cboLSAlarmOn.SelectedIndex = 1
            End If

            If (m_WidebandFailsafe.DeviceConfigurationData.PressureMode = ePressureMode.inHgPSIg) Then
                Label12.Text = "Alarm Press (PSIg + InHg):"

                ' If this changes the index, cboPressScale_SelectedIndexChanged runs at once, sets
                ' the axis and mode, and replaces the caption just set. If the index is unchanged
                ' it does not run, which is why the breakpoints are also assigned here.
                cboPressScale.SelectedIndex = ePressureMode.inHgPSIg

                localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsPSIg_InHg
            ElseIf m_WidebandFailsafe.DeviceConfigurationData.PressureMode = ePressureMode.Bar Then
                Label12.Text = "Alarm Press (Bar):"

                cboPressScale.SelectedIndex = ePressureMode.Bar
                localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsBAR
            ElseIf m_WidebandFailsafe.DeviceConfigurationData.PressureMode = ePressureMode.VACinHg Then
                Label12.Text = "Alarm Press (VAC in InHg):"

                cboPressScale.SelectedIndex = ePressureMode.VACinHg
                localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsVACInHg

            ElseIf m_WidebandFailsafe.DeviceConfigurationData.PressureMode = ePressureMode.VACbar Then
                Label12.Text = "Alarm Press (VAC in Bar):"

                cboPressScale.SelectedIndex = ePressureMode.VACbar
                localBreakPoints = m_WidebandFailsafe.DeviceConfigurationData.BreakpointsVACBar

            End If


            If m_WidebandFailsafe.DeviceConfigurationData.AFRMode = eAFRMode.AFR Then
                Label13.Text = "Alarm AFR:"
                ' Literal 0 and 1 here must match eAFRMode.AFR and eAFRMode.Lambda, which the
                ' handler compares against, or the two paths pick different scales.
                cboAFRScale.SelectedIndex = 0
                localLimitLineDragOffset = localLimitLineDragOffsetAFR
            ElseIf m_WidebandFailsafe.DeviceConfigurationData.AFRMode = eAFRMode.Lambda Then
                Label13.Text = "Alarm Lambda:"
                cboAFRScale.SelectedIndex = 1

                localLimitLineDragOffset = localLimitLineDragOffsetLambda
            End If

            '   RPM Pulses Per Rev
            If m_WidebandFailsafe.DeviceConfigurationData.RPMPulsesPerRev = 127 Then
                cboPulsesPerRev.SelectedIndex = 0
            Else
                cboPulsesPerRev.SelectedIndex = m_WidebandFailsafe.DeviceConfigurationData.RPMPulsesPerRev
            End If

            ' Limit lines are redrawn only after the breakpoints and drag offset above are set.
            PiUpdateTChartLimitLines()

            ' The save timer starts only after every control has been filled; an exception skips
            ' this and the timer stays as it was.
            tmrConfigurationSave.Enabled = True
        Catch ex As Exception
            ' Any failure while loading is shown to the user, and the controls set before the
            ' failure keep their new values.
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
