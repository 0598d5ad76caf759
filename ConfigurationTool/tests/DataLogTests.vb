Imports System.Globalization

''' <summary>
''' CDataLog's conversion of logged points, its limit thresholds, and its CSV and STF files.
''' </summary>
Public Class DataLogTests

    ''' <summary>
    ''' Returns eleven evenly spaced values, first + stepSize * i for i from 0 to 10; Steps(-8, 4)
    ''' gives -8, -4, … 32, which is ten segments.
    ''' </summary>
    Private Shared Function Steps(ByVal first As Single, ByVal stepSize As Single) As Single()
        Return Enumerable.Range(0, 11).Select(Function(i) first + stepSize * i).ToArray()
    End Function

    ''' <summary>Upper line 0.1 x + 14 and lower line 11 inside the breakpoints; 13 and 9 at their ends.</summary>
    Private Shared Function Calibration(ByVal afrMode As Byte, ByVal pressureMode As Byte) As CWidebandFailsafe.sDeviceConfigurationData
        ' Each pressure scale gets eleven breakpoints and eleven end limits, but only ten slopes
        ' and intercepts, one line per segment between neighbouring breakpoints.
        Dim config As New CWidebandFailsafe.sDeviceConfigurationData
        config.AFRMode = afrMode
        config.PressureMode = pressureMode
        config.GuardTime = 400
        config.AlarmResetTime = 3
        config.BreakpointsPSIg_InHg = Steps(-8, 4)
        config.BreakpointsBAR = Steps(-0.6F, 0.3F)
        config.BreakpointsVACInHg = Steps(-30, 3)
        config.BreakpointsVACBar = Steps(-1, 0.1F)
        config.UpperLimit = Enumerable.Repeat(13.0F, 11).ToArray()
        config.LowerLimit = Enumerable.Repeat(9.0F, 11).ToArray()
        config.UpperLimitSlope = Enumerable.Repeat(0.1F, 10).ToArray()
        config.UpperLimitIntercept = Enumerable.Repeat(14.0F, 10).ToArray()
        config.LowerLimitSlope = Enumerable.Repeat(0.0F, 10).ToArray()
        config.LowerLimitIntercept = Enumerable.Repeat(11.0F, 10).ToArray()
        Return config
    End Function

    ''' <summary>
    ''' RPM and UEGO status are fixed, so a test varies only lambda, pressure and the two flag
    ''' words.
    ''' </summary>
    Private Shared Function Point(ByVal lambda As Single, ByVal pressure As Single, Optional ByVal alarmTimerFlags As UShort = 0, Optional ByVal resetTimerFlags As UShort = 0) As CWidebandFailsafe.PointPair
        Dim pp As New CWidebandFailsafe.PointPair
        pp.Lambda = lambda
        pp.Pressure = pressure
        pp.RevPerMinute = 3000
        pp.AlarmTimerFlags = alarmTimerFlags
        pp.ResetTimerFlags = resetTimerFlags
        pp.UEGOStatus = 1
        Return pp
    End Function

    ''' <summary>The CSV's rows after its header, as numbers.</summary>
    Private Shared Function Rows(ByVal log As CDataLog) As Double()()
        ' The CSV goes through a temporary file that is deleted once read. Cells are parsed with
        ' the current culture, so they must be written in that culture's number format.
        Dim path As String = IO.Path.GetTempFileName()
        Assert.True(log.ToCSV(path))
        Dim lines As String() = IO.File.ReadAllLines(path)
        IO.File.Delete(path)
        Assert.StartsWith("Time (s),Pressure", lines(0))
        Return lines.Skip(1).Select(Function(line) line.Split(","c).Select(Function(cell) Double.Parse(cell, CultureInfo.CurrentCulture)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub ConvertsPressureLambdaFlagsAndTimers()
        Dim log As New CDataLog
        ' Vacuum in inHg, lambda beyond the sensor's range, alarm delay 5 with logging started,
        ' reset count 100 with source 2 (high AFR).
        log.Add(Point(2.0F, -10, &H8005US, &H4064US), Calibration(0, 0))
        ' Single() also asserts that exactly one data row was written.
        Dim row As Double() = Rows(log).Single()
        Assert.Equal(-10, row(1))
        ' 1.2244898 is 18 / 14.7, compared to five decimal places.
        Assert.Equal(1.2244898, row(3), 5)
        ' 400 is the calibration's GuardTime and 3000 the point's RPM; the earlier columns come
        ' from the two flag words.
        Assert.Equal(New Double() {1, 2, 0, 1, 50, 1000, 400, 3000}, row.Skip(5).ToArray())
    End Sub

    <Fact>
    Public Sub LimitsComeFromTheSegmentOfTheCalibrationsPressureMode()
        Dim log As New CDataLog
        Dim afr As CWidebandFailsafe.sDeviceConfigurationData = Calibration(0, 0)
        log.Add(Point(1, 6), afr)       ' inside: 0.1 * 6 + 14 and 11, in AFR
        log.Add(Point(1, 40), afr)      ' past the last breakpoint: the last limits
        log.Add(Point(1, -20), afr)     ' before the first breakpoint: the first limits
        log.Add(Point(1, 6), Calibration(1, 0))   ' lambda mode: no division by 14.7
        log.Add(Point(1, 5), Calibration(0, 2))   ' vacuum mode: boost counts as 0, the last breakpoint
        Dim limits As Double()() = Rows(log)
        ' At 6 psi the upper line gives 0.1 * 6 + 14 = 14.6 and the lower gives 11. AFR mode
        ' divides both by 14.7, about 0.9932 and 0.7483. Column 2 holds the lower limit and column
        ' 4 the upper.
        Assert.Equal({11 / 14.7, 14.6 / 14.7}, {limits(0)(2), limits(0)(4)}, New Tolerance())
        ' 40 psi lies past the last breakpoint of 32, so the end limits 9 and 13 apply instead of
        ' the segment lines.
        Assert.Equal({9 / 14.7, 13 / 14.7}, {limits(1)(2), limits(1)(4)}, New Tolerance())
        Assert.Equal({9 / 14.7, 13 / 14.7}, {limits(2)(2), limits(2)(4)}, New Tolerance())
        Assert.Equal({11, 14.6}, {limits(3)(2), limits(3)(4)}, New Tolerance())
        ' In vacuum mode, 5 counts as 0, the last vacuum breakpoint (-30 + 10 * 3). The segment
        ' line still applies there, giving 0.1 * 0 + 14 = 14, not the end limit 13.
        Assert.Equal({11 / 14.7, 14 / 14.7}, {limits(4)(2), limits(4)(4)}, New Tolerance())
    End Sub

    <Fact>
    Public Sub TheCsvSpacesRowsBy50Milliseconds()
        Dim log As New CDataLog
        log.Add({Point(1, 1), Point(1, 2), Point(1, 3)}, Calibration(0, 0))
        ' Rows are 50 ms apart, twenty per second, which matches the STF channels' rate of 20.
        Assert.Equal(New Double() {0, 0.05, 0.1}, Rows(log).Select(Function(row) row(0)).ToArray())
        log.Clear()
        ' After Clear only the header line remains.
        Assert.Empty(Rows(log))
    End Sub

    <Fact>
    Public Sub TheStfFileHoldsChannelsInPsiAndAfrAndMarksWhereLoggingStarts()
        Dim log As New CDataLog
        Dim points As New List(Of CWidebandFailsafe.PointPair)
        For i As Integer = 0 To 5
            ' Only point 4 carries the &H8000 flag, and only point 0 has a pressure below the
            ' channel minimum.
            points.Add(Point(1, If(i = 0, -10.18F, 8), If(i = 4, &H8000US, 0US)))
        Next
        log.Add(points.ToArray(), Calibration(0, 0))
        Dim path As String = IO.Path.GetTempFileName()
        Assert.True(log.ToSTF(path, Calibration(0, 0)))
        Dim text As String = IO.File.ReadAllText(path).Replace(vbCrLf, vbLf)
        IO.File.Delete(path)

        Assert.StartsWith("STF", text)
        ' Point 4 at 50 ms per point gives 4 * 50 = 200.
        Assert.Contains("LoggingPaused" & vbTab & "200", text)
        ' The first point's -10.18 psi is expected to appear as -5, the channel minimum.
        Assert.Contains("Name" & vbTab & "Manifold Pressure" & vbLf & "Rate" & vbTab & "20" & vbLf & "Units" & vbTab & "pressure:psi" & vbLf & "Minimum" & vbTab & "-5" & vbLf & "Maximum" & vbTab & "8" & vbLf & "Values" & vbTab & "-5" & vbTab & "8", text)
        ' Lambda 1 times 14.7 gives the AFR minimum of 14.7.
        Assert.Contains("Name" & vbTab & "AFR" & vbLf & "Rate" & vbTab & "20" & vbLf & "Units" & vbTab & "afr:AFR Gasoline" & vbLf & "Minimum" & vbTab & "14.7", text)
    End Sub

    <Fact>
    Public Sub ImportsAHexFileAndClosesIt()
        Dim path As String = IO.Path.GetTempFileName()
        ' One record, then a partial one.
        IO.File.WriteAllBytes(path, New Byte() {10, 0, 100, 0, 0, 0, 0, 0, 1})
        Dim log As New CDataLog
        Using answers As New DialogAnswerer(DialogResult.OK)
            log.FromHEX(path, Calibration(0, 0))
            ' Exactly one dialog is expected during the import, and its text is "end of file".
            Assert.Equal({"end of file"}, answers.Texts)
        End Using
        Assert.Equal(1, log.Count)
        ' Opening with FileShare.None throws if any other handle still holds the file, so this
        ' checks that FromHEX closed it.
        Using New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
        End Using
        IO.File.Delete(path)
    End Sub

    ''' <summary>Compares the limits to four places.</summary>
    Private Class Tolerance
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(ByVal x As Double, ByVal y As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            ' Treats two limits as equal when they differ by less than 0.0001.
            Return Math.Abs(x - y) < 0.0001
        End Function
        Public Overloads Function GetHashCode(ByVal obj As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            ' A constant hash keeps values that are close but not identical from being separated
            ' by hash before Equals is asked.
            Return 0
        End Function
    End Class

End Class
