Imports System.Reflection

''' <summary>
''' Each job of the program, through its main window and faceplate as the program joins them,
''' against the device stand-in.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Calls the faceplate's protected ProcessDialogKey through reflection, as a key press would
    ''' reach it, and returns whether the key was handled.
    ''' </summary>
    Private Shared Function PressKey(ByVal faceplate As UCWidebandFailsafe, ByVal key As Keys) As Boolean
        Return CBool(GetType(UCWidebandFailsafe).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(faceplate, New Object() {key}))
    End Function

    ''' <summary>
    ''' Raises the protected OnMouseUp with a left-button release at 0,0, so that whatever the
    ''' control does on mouse-up runs without a real mouse.
    ''' </summary>
    Private Shared Sub ReleaseMouse(ByVal control As Control)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' Runs a job against a new stand-in and the program opened on it, then ends the program.
    ''' </summary>
    Private Shared Sub WithProgram(ByVal job As Action(Of frmConfigurationTool, UCWidebandFailsafe, StandIn))
        ' The StandIn is created first because OpenProgram waits for a connected device showing
        ' v2.2. Disposing it happens only after CloseProgram has run.
        Using device As New StandIn()
            Dim main As frmConfigurationTool = OpenProgram()
            Try
                job(main, UI.Faceplate(main), device)
            Finally
                ' In Finally, so the program is closed and its handlers' failures are checked even
                ' when the job's own assertions fail.
                CloseProgram(main)
            End Try
        End Using
    End Sub

    Private Shared Function Failsafe(ByVal main As frmConfigurationTool) As CWidebandFailsafe
        ' The main window's communications manager holds the connected device object, which these
        ' tests read and alter directly.
        Return CType(main.m_CommsManager.ActiveDevice, CWidebandFailsafe)
    End Function

    <Fact>
    Public Sub StartsOfflineThenFollowsTheDeviceComingAndGoing()
        ' No StandIn runs yet and its variable is unset, so the program must start with no device.
        Dim main As frmConfigurationTool = NewProgram()
        main.Show()
        Try
            Dim faceplate As UCWidebandFailsafe = UI.Faceplate(main)
            WaitFor(Function() main.tslblConnectionStatus.Text = "Disconnected", "the offline start")
            Assert.False(main.UpdateFirmwareToolStripMenuItem.Enabled)
            Assert.False(faceplate.cmdDownloadLog.Enabled)

            ' The device appears while the program is already open, so the program has to find it
            ' without a restart.
            Using device As New StandIn()
                WaitFor(Function() main.tslblCurrentDevice.Text = "Wideband Failsafe Device - Firmware : v2.2", "the device to connect")
                Assert.Equal("Connected", main.tslblConnectionStatus.Text)
                Assert.True(main.UpdateFirmwareToolStripMenuItem.Enabled AndAlso main.ResetAllToFactoryDefaultsToolStripMenuItem.Enabled)
                ' The faceplate's buttons are enabled separately from the menu items, so they are
                ' waited for instead of asserted at once.
                WaitFor(Function() faceplate.cmdDownloadLog.Enabled AndAlso faceplate.cmdTestAlarm.Enabled, "the device's buttons")
                WaitFor(Function() faceplate.lblSystemStatus.Text = "System Ready", "the device's status")
            End Using

            ' Leaving the Using has disposed the StandIn, ending its process and clearing its
            ' variable.
            WaitFor(Function() main.tslblConnectionStatus.Text = "Disconnected", "the device to go")
            Assert.Equal("None", main.tslblCurrentDevice.Text)
            Assert.False(main.ResetAllToFactoryDefaultsToolStripMenuItem.Enabled)
            WaitFor(Function() faceplate.lblSystemStatus.Text = "Offline", "the status Offline")
            Assert.False(faceplate.cmdEraseLog.Enabled)
        Finally
            CloseProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub ReadsTheConfigurationIntoTheConfigTabAndUploadsEdits()
        WithProgram(Sub(main, faceplate, device)
            ' Eleven points on the upper line show that the configuration read has been drawn onto
            ' the chart.
            WaitFor(Function() faceplate.TCUpperLimitLine.Count = 11, "the limit lines")
            Assert.Equal(500D, faceplate.nudGuardTime.Value)
            Assert.Equal(5D, faceplate.nudAlarmResetTime.Value)
            Assert.Equal(1, faceplate.cboLSAlarmOn.SelectedIndex)
            Assert.Equal(2, faceplate.cboPulsesPerRev.SelectedIndex)
            Assert.Equal(0, faceplate.cboPressScale.SelectedIndex)
            Assert.Equal(0, faceplate.cboAFRScale.SelectedIndex)
            Assert.Equal(16.0, faceplate.TCUpperLimitLine.YValues(0))
            ' Compared to five decimal places, since the lower line's value comes from a
            ' floating-point calculation.
            Assert.Equal(10.0, faceplate.TCLowerLimitLine.YValues(10), 5)

            ' Runs as a user's action so that anything the upload handlers throw is kept and fails
            ' CloseProgram instead of escaping here.
            AsUser(Sub() faceplate.nudGuardTime.Value = 650)
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.2, guard 650 ms, reset 5 s"), "the new guard time")
            ' Checking the box stores a reset of 99 s in place of the 5 s shown, while the guard
            ' time stays at 650.
            faceplate.chkDisableReset.Checked = True
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.2, guard 650 ms, reset 99 s"), "the disabled reset")

            ' Read again, a disabled reset shows as the box checked.
            faceplate.chkDisableReset.Checked = False
            ' No box is expected while reading, so an empty Texts list shows that the read raised
            ' none.
            Using answers As New DialogAnswerer(DialogResult.OK)
                CType(faceplate, IUCDevice).DownloadConfiguration()
                WaitFor(Function() faceplate.chkDisableReset.Checked, "the disabled reset read back")
                Assert.Equal(650D, faceplate.nudGuardTime.Value)
                Assert.Empty(answers.Texts)
            End Using

            ' Firmware older than v2.2 is told to update.
            Failsafe(main).DeviceConfigurationData.MinorVersion = 1
            ' The local version change reaches the device, whose next configuration reply then
            ' carries firmware 2.1.
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.1"), "the older firmware")
            Using answers As New DialogAnswerer(DialogResult.OK)
                CType(faceplate, IUCDevice).DownloadConfiguration()
                WaitFor(Function() answers.Texts.Any(Function(text) text.StartsWith("You must immediately update to firmware version v2.2")), "the update warning")
            End Using
            ' The status label takes its version from the configuration just read.
            Assert.Equal("Wideband Failsafe Device - Firmware : v2.1", main.tslblCurrentDevice.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub MovesResetsFitsAndRescalesTheLimitLines()
        WithProgram(Sub(main, faceplate, device)
            WaitFor(Function() faceplate.TCUpperLimitLine.Count = 11 AndAlso faceplate.TCAFRPoints.Count >= 30, "the limit lines and live points")

            ' Tab picks the upper line's first point, Up raises it; Tab again the lower, Down lowers it.
            PressKey(faceplate, Keys.Tab)
            ' One Up press takes the upper line's first point from 16.0 to 16.2.
            PressKey(faceplate, Keys.Up)
            PressKey(faceplate, Keys.Tab)
            PressKey(faceplate, Keys.Down)
            Assert.Equal(16.2, faceplate.TCUpperLimitLine.YValues(0), 4)
            Assert.Equal(11.3, faceplate.TCLowerLimitLine.YValues(0), 4)
            ' Other keys get the usual handling: Shift+Tab moves the focus.
            Assert.True(PressKey(faceplate, Keys.Shift Or Keys.Tab))
            ' The limits recorded for breakpoint 0 show that both moved points were uploaded.
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.2, guard 500 ms, reset 5 s, LS invert 0, pulses 2, pressure mode 0, AFR mode 0, limits at 0 11.30 to 16.20"), "the moved points")
            ' The first segment's upper line runs from 16.2 at -8 to the device's 15.75 at -4.
            Dim config As CWidebandFailsafe.sDeviceConfigurationData = Failsafe(main).DeviceConfigurationData
            ' The slope is (15.75 − 16.2) / (−4 − (−8)) = −0.45 / 4 = −0.1125, and the intercept
            ' is 16.2 − (−0.1125 × −8) = 16.2 − 0.9 = 15.3.
            Assert.Equal(-0.1125, config.UpperLimitSlope(0), 4)
            Assert.Equal(15.3, config.UpperLimitIntercept(0), 4)

            ' Auto scale fits the left axis to the lines, with no points plotted.
            faceplate.cmdClearPoints.PerformClick()
            Assert.Equal(0, faceplate.TCAFRPoints.Count)
            ' The handler is private and takes no part in the test beyond being invoked, so it is
            ' called directly with empty arguments.
            GetType(UCWidebandFailsafe).GetMethod("cmdAutoScale_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(faceplate, New Object() {Nothing, EventArgs.Empty})
            ' The fitted range runs from 10.0, the lower line's last point read from the
            ' configuration, to 16.2, the upper point moved above.
            Assert.Equal(10.0, faceplate.TChart1.Axes.Left.Minimum, 4)
            Assert.Equal(16.2, faceplate.TChart1.Axes.Left.Maximum, 4)

            faceplate.cmdResetGraph.PerformClick()
            ' Resetting puts every upper point at 18.5 and every lower point at the left axis
            ' minimum.
            Assert.True(Enumerable.Range(0, 11).All(Function(i) faceplate.TCUpperLimitLine.YValues(i) = 18.5))
            Assert.True(Enumerable.Range(0, 11).All(Function(i) faceplate.TCLowerLimitLine.YValues(i) = faceplate.TChart1.Axes.Left.Minimum))

            ' Recalculate fits the breakpoints with points near; none reach 32 PSIg.
            WaitFor(Function() faceplate.TCAFRPoints.Count >= 20, "new live points")
            ' Needs live points, so it runs only after new ones have arrived since the clear.
            faceplate.cmdRecalculate.PerformClick()
            ' Points still at 18.5 are the breakpoints the fit left alone; each moved one must lie
            ' in a plausible band.
            Dim fitted As Integer() = Enumerable.Range(0, 11).Where(Function(i) faceplate.TCUpperLimitLine.YValues(i) <> 18.5).ToArray()
            Assert.NotEmpty(fitted)
            For Each i As Integer In fitted
                Assert.InRange(faceplate.TCUpperLimitLine.YValues(i), 12.0, 18.4)
                Assert.InRange(faceplate.TCLowerLimitLine.YValues(i), 10.1, 15.0)
            Next
            ' Index 10 is the last breakpoint, which keeps its reset value.
            Assert.Equal(18.5, faceplate.TCUpperLimitLine.YValues(10))

            ' Switching the pressure scale rescales the bottom axis to −0.6 through 2.4.
            faceplate.cboPressScale.SelectedIndex = 1
            Assert.Equal(-0.6, faceplate.TChart1.Axes.Bottom.Minimum, 4)
            Assert.Equal(2.4, faceplate.TChart1.Axes.Bottom.Maximum, 4)
            faceplate.cboAFRScale.SelectedIndex = 1
            Assert.Equal("Lambda", faceplate.TChart1.Axes.Left.Title.Caption)
            ' Both scale changes are uploaded, and the device records mode 1 for each.
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.2, guard 500 ms, reset 5 s, LS invert 0, pulses 2, pressure mode 1, AFR mode 1"), "the new scales")
        End Sub)
    End Sub

    <Fact>
    Public Sub ShowsTheLiveReadingsAndGauges()
        WithProgram(Sub(main, faceplate, device)
            ' A logger label ending in % shows that periodic data has been shown as well as
            ' plotted.
            WaitFor(Function() faceplate.TCAFRPoints.Count >= 10 AndAlso faceplate.lblLogger.Text.EndsWith("%"), "live points")
            Assert.Equal("System Ready", faceplate.lblSystemStatus.Text)
            Assert.Equal("No Alarm", faceplate.lblAlarmSource.Text)
            ' AllowThousands lets a grouped reading such as "2,500" parse as 2500.
            Assert.InRange(Integer.Parse(faceplate.lblRPM.Text, Globalization.NumberStyles.AllowThousands), 1000, 4000)
            ' The first ticks draw the empty reading at 0 before the device's first answer.
            Assert.True(Enumerable.Range(0, faceplate.TCAFRPoints.Count).Where(Function(i) faceplate.TCAFRPoints.YValues(i) > 10 AndAlso faceplate.TCAFRPoints.YValues(i) < 16).Count() >= faceplate.TCAFRPoints.Count - 3)

            ' The gauges are on tab index 2, so that tab is shown before the gauge is read.
            faceplate.tabSD.SelectedTabPageIndex = 2
            ' The scale is a non-public property of the faceplate, so it is read through
            ' reflection.
            Dim afrScale As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent = CType(GetType(UCWidebandFailsafe).GetProperty("ArcScaleComponent5", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(faceplate), DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent)
            WaitFor(Function() afrScale.Value > 10, "the AFR gauge")
        End Sub)
    End Sub

    <Fact>
    Public Sub UploadsTheGaugeConfigurationWhileOnItsTab()
        WithProgram(Sub(main, faceplate, device)
            ' Calling Equals on the literal keeps the check False, not throwing, while EditValue
            ' is still Nothing before the configuration arrives.
            WaitFor(Function() "AFR".Equals(faceplate.radioDisplay.EditValue), "the gauge configuration")
            Assert.Equal("Slow", faceplate.radioFlashSpeed.EditValue)
            ' TrackBarRange is compared by value, so a new range with the same ends matches.
            Assert.Equal(New DevExpress.XtraEditors.Repository.TrackBarRange(7, 18), faceplate.rangeGrnLED.EditValue)

            ' Tab index 1 is shown so that the change is made while the gauge configuration tab is
            ' open.
            faceplate.tabSD.SelectedTabPageIndex = 1
            faceplate.radioDisplay.EditValue = "Bar"
            WaitFor(Function() device.Saw("GaugeConfigurationData: stored, display option 1"), "the new display option")

            faceplate.radioFaceplateColor.EditValue = "WHITE"
            ' The faceplate colour is kept in the application settings, and the next line sets it
            ' back.
            Assert.Equal("WHITE", Global.ConfigurationTool.My.MySettings.Default.FacePlateColor)
            faceplate.radioFaceplateColor.EditValue = "BLACK"

            ' A red zone within orange's moves just past it; a red point on orange's start pushes
            ' orange below it.
            faceplate.rangePostOrgLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(19, 23)
            ' Orange spans 19 to 23 and red 20 to 22, wholly inside it.
            faceplate.rangePostRedLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(20, 22)
            ReleaseMouse(faceplate.rangePostRedLED)
            ' After mouse-up, red moves to 24, one past orange's end at 23.
            Assert.Equal(New DevExpress.XtraEditors.Repository.TrackBarRange(24, 24), faceplate.rangePostRedLED.EditValue)
            faceplate.rangePostOrgLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(22, 23)
            faceplate.rangePostRedLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(22, 22)
            ReleaseMouse(faceplate.rangePostRedLED)
            ' With red at 22, equal to orange's start, orange becomes 21, one below red.
            Assert.Equal(New DevExpress.XtraEditors.Repository.TrackBarRange(21, 21), faceplate.rangePostOrgLED.EditValue)
        End Sub)
    End Sub

    <Fact>
    Public Sub TestsTheAlarm()
        WithProgram(Sub(main, faceplate, device)
            ' Waited for because the button is enabled only once the device is connected.
            WaitFor(Function() faceplate.cmdTestAlarm.Enabled, "the alarm test button")
            faceplate.cmdTestAlarm.PerformClick()
            WaitFor(Function() faceplate.lblAlarmSource.Text = "Alarm Test", "the alarm")
            Assert.Equal("Alarm Triggered!", faceplate.lblSystemStatus.Text)
        End Sub)
    End Sub

    <Fact>
    Public Sub DownloadsTheLogSavesItAndErasesIt()
        WithProgram(Sub(main, faceplate, device)
            ' More than 20 logged points gives the downloaded file enough rows to check.
            WaitFor(Function() Failsafe(main).PeriodicData.PointsLogged > 20, "points in the log")
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "downloaded.csv")
            ' Deleted first so that a file left by an earlier run cannot satisfy the wait below.
            IO.File.Delete(path)
            ' With FileName set, the save dialog gets the path typed in and Save pressed, and
            ' FileName is then cleared so later file dialogs are cancelled.
            Using answers As New DialogAnswerer(DialogResult.OK)
                answers.FileName = path
                faceplate.cmdDownloadLog.PerformClick()
                ' The button is re-enabled only once the download has finished, so both conditions
                ' are waited for.
                WaitFor(Function() IO.File.Exists(path) AndAlso faceplate.cmdDownloadLog.Enabled, "the saved log")
            End Using
            ' Every line but one is a log row, for example 25 lines give 24 rows.
            Dim rows As Integer = IO.File.ReadAllLines(path).Length - 1
            Assert.Equal(Failsafe(main).DataLog.Count, rows)
            Assert.True(rows > 20)
            ' The folder saved into is remembered in the settings for the next save.
            Assert.Equal(IO.Path.GetDirectoryName(path), Global.ConfigurationTool.My.MySettings.Default.SavePath)

            ' Yes answers both the confirmation and the notice that follows, so Texts holds the
            ' question first.
            Using answers As New DialogAnswerer(DialogResult.Yes)
                faceplate.cmdEraseLog.PerformClick()
                WaitFor(Function() answers.Texts.Contains("The logger has been erased."), "the erase")
                Assert.Equal("Erase all data stored in the logger?", answers.Texts(0))
            End Using
            Assert.True(device.Saw("ClearLogRequest"))
            ' The program's local copy of the log is emptied along with the device's.
            Assert.Equal(0, Failsafe(main).DataLog.Count)
        End Sub)
    End Sub

    <Fact>
    Public Sub ResetsToFactoryAndSendsTheDeviceToItsBootloader()
        WithProgram(Sub(main, faceplate, device)
            WaitFor(Function() faceplate.TCUpperLimitLine.Count = 11, "the configuration")
            ' Changes the guard time away from 500 so that the factory reset has something visible
            ' to undo.
            AsUser(Sub() faceplate.nudGuardTime.Value = 800)
            WaitFor(Function() device.Saw("DeviceConfigurationData: stored firmware 2.2, guard 800 ms"), "the changed guard time")

            ' Yes answers the confirmations for both the reset and the firmware update.
            Using answers As New DialogAnswerer(DialogResult.Yes)
                main.ResetAllToFactoryDefaultsToolStripMenuItem.PerformClick()
                WaitFor(Function() faceplate.nudGuardTime.Value = 500, "the factory guard time")
                Assert.True(device.Saw("ResetToFactoryRequest"))

                ' The device leaves once it is sent to its bootloader, so the program goes to
                ' Disconnected.
                main.UpdateFirmwareToolStripMenuItem.PerformClick()
                WaitFor(Function() main.tslblConnectionStatus.Text = "Disconnected", "the device to leave")
                WaitFor(Function() answers.Texts.Contains("The device is waiting for its firmware update."), "the bootloader message")
            End Using
            Assert.True(device.Saw("EnterBootloaderRequest"))
        End Sub)
    End Sub

    <Fact>
    Public Sub ShowsTheAboutBoxChecksForUpdatesAndExits()
        ' Not run through WithProgram, because the window's disposal is asserted after
        ' CloseProgram.
        Using device As New StandIn()
            Dim main As frmConfigurationTool = OpenProgram()
            Using answers As New DialogAnswerer(DialogResult.OK)
                ' Wrapped in AsUser so that anything the about box's handlers throw is kept for
                ' CloseProgram.
                AsUser(AddressOf main.AboutToolStripMenuItem.PerformClick)
                ' Single requires exactly one box, and only its first three lines are compared.
                Assert.Equal("Wideband Failsafe Configuration Tool" & vbLf & "Version 2.2.0.0" & vbLf & "GALRILOR", String.Join(vbLf, answers.Texts.Single().Split(CChar(vbLf)).Take(3)))
            End Using

            ' The desktop's opener hands the vendor's page to $BROWSER, here a script that notes it.
            Dim opened As String = IO.Path.Combine(IO.Path.GetTempPath(), "opened.txt")
            Dim browser As String = IO.Path.Combine(IO.Path.GetTempPath(), "browser.sh")
            IO.File.Delete(opened)
            ' The script writes its first argument into the file that the wait below reads.
            IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
            ' Marked executable so that the opener can run it.
            Diagnostics.Process.Start("chmod", "+x " & browser).WaitForExit()
            Environment.SetEnvironmentVariable("BROWSER", browser)
            main.CheckForUpdatesToolStripMenuItem.PerformClick()
            ' Both the file's existence and its content are checked, since the script may not have
            ' finished writing when the file first appears.
            WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).Trim() = "http://www.failsafe-vendor.example/", "the vendor's page")

            ' CloseProgram presses Exit and rethrows any handler failure, and IsDisposed then
            ' shows that the window really closed.
            CloseProgram(main)
            Assert.True(main.IsDisposed)
        End Using
    End Sub

End Class
