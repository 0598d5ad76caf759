' Keeps a log of device samples, converting each raw record into a decoded point that holds
' pressure in several units, sensor and alarm flags, and alarm limits read off the calibration's
' breakpoint curves. Points enter through the two Add overloads or through FromHEX, which reads a
' binary file and passes each record to Add. Each point goes through Convert, which calls
' ComputeThreshold once for the low limit and once for the high limit. The shared list
' m_DataPoints is kept in insertion order. ToSTF and ToCSV walk that list and treat consecutive
' points as 50 ms apart, and the indexed properties return its newest entries. Calibration is
' applied when a point is added, not when it is exported.
Imports System.IO
Imports GALRILOR.Emerald4

Public Class CDataLog
    ''' <summary>
    ''' Scales the 13-bit reset count taken from ResetTimerFlags; a raw count of 100 becomes 1000,
    ''' which the STF export labels as milliseconds.
    ''' </summary>
    Private Const m_RESET_TIMER_SCALER As Single = 10
    ''' <summary>
    ''' Scales the 14-bit alarm-delay count taken from AlarmTimerFlags the same way, so the largest
    ''' raw count, 16383, becomes 163830.
    ''' </summary>
    Private Const m_ALARM_TIMER_SCALER As Single = 10
    Private Const m_INTERNAL_LOG_RATE As Integer = 20

    ' Alarm Current Values Enum
    Private Enum eAlarmSource
        ''' <summary>
        ''' Values come from the top three bits of ResetTimerFlags, so 5 to 7 can also occur without
        ''' a name. ToSTF writes these names into the file notes, so the notes must change with this
        ''' enum.
        ''' </summary>
        NoSource = 0
        LowAFR = 1
        HighAFR = 2
        UEGOSensor = 3
        AlarmTest = 4
    End Enum

    ''' <summary>
    ''' Chooses which of the two calibration limit curves ComputeThreshold evaluates.
    ''' </summary>
    Private Enum eThresholdLevel
        Low = 0
        High = 1
    End Enum

    ''' <summary>
    ''' One decoded sample, filled entirely by Convert. Flag fields hold only 0 or 1, because each
    ''' is a masked bit divided by its own mask.
    ''' </summary>
    Private Structure m_DataPoint
        Dim Lambda As Single
        Dim Pressure_PSIg_InHg As Single
        Dim Pressure_PSIg As Single
        Dim Pressure_BAR As Single
        Dim Pressure_InHg As Single
        Dim RevPerMinute As Single
        Dim AlarmTimer As Integer
        Dim CalibrationChanged As Integer
        Dim LoggingStarted As Integer
        Dim ResetTimer As Integer
        Dim AlarmOnFlag As Integer
        Dim AlarmSource As eAlarmSource
        ''' <summary>
        ''' AFRMode and PressureMode come from the sample's DisplayMode, not from the calibration
        ''' passed to Convert.
        ''' </summary>
        Dim AFRMode As Integer
        Dim PressureMode As Integer
        Dim UEGO_Ready As Integer
        Dim UEGO_LowVoltageError As Integer
        Dim UEGO_CJ125Error As Integer
        Dim UEGO_SensorHeatingUp As Integer
        Dim UEGO_HeaterOpenError As Integer
        Dim UEGO_HeaterTimeOutError As Integer
        Dim UEGO_HeaterShortError As Integer
        Dim UEGO_HeaterOvertempError As Integer
        ''' <summary>
        ''' These limits come from ComputeThreshold for this sample's pressure and calibration, and
        ''' they are fixed once the point is added.
        ''' </summary>
        Dim LowerLimit As Single
        Dim UpperLimit As Single
        Dim AlarmDelayTime As Integer
        Dim AlarmResetTime As Integer
    End Structure
    ''' <summary>
    ''' Holds m_DataPoint values boxed in an ArrayList; reading an item back unboxes a copy, so
    ''' changing a local DP never alters the log.
    ''' </summary>
    Private m_DataPoints As New ArrayList

#Region "Private Functions"

    Private Function Convert(ByVal pp As CWidebandFailsafe.PointPair, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData) As m_DataPoint
        Dim Pressure As Single
        Dim DP As New m_DataPoint

        ' Bits 0-1 give AFRMode and bits 2-3 give PressureMode; for example, DisplayMode 6 gives
        ' AFRMode 2 and PressureMode 1.
        DP.AFRMode = pp.DisplayMode And 3
        DP.PressureMode = (pp.DisplayMode And 12) >> 2

        ' SNF-139 - If lambda is beyond the supported range then clamp
        If pp.Lambda > 1.2244897959183674 Then
            pp.Lambda = 1.2244898F
        ElseIf pp.Lambda < 0.5782312925170068 Then
            pp.Lambda = 0.5782313F
        End If

        DP.Lambda = pp.Lambda
        ' Raw pressure is one signed value: a positive value is PSIg, and zero or negative is inHg
        ' of vacuum, divided by 2.036 to get PSIg. For example, -10 gives -4.9116 PSIg, -0.3386
        ' bar and back to -10 inHg, while 15 gives 15 PSIg, 1.0342 bar and 30.54 inHg.
        DP.Pressure_PSIg_InHg = pp.Pressure
        If DP.Pressure_PSIg_InHg > 0 Then
            DP.Pressure_PSIg = DP.Pressure_PSIg_InHg
        Else
            DP.Pressure_PSIg = DP.Pressure_PSIg_InHg / 2.036
        End If
        DP.Pressure_BAR = DP.Pressure_PSIg / 14.5037738007
        DP.Pressure_InHg = DP.Pressure_PSIg * 2.036

        ' Pressure is the x value for the limit curves, in the unit of the calibration's
        ' PressureMode. Modes 2 and 3 are vacuum scales, so any boost reads as 0 there. A mode
        ' outside 0 to 3 leaves Pressure at its default of 0.
        If Calibration.PressureMode = 0 Then
            Pressure = DP.Pressure_PSIg_InHg
        ElseIf Calibration.PressureMode = 1 Then
            Pressure = DP.Pressure_BAR
        ElseIf Calibration.PressureMode = 2 Then
            If DP.Pressure_InHg > 0 Then
                Pressure = 0
            Else
                Pressure = DP.Pressure_InHg
            End If
        ElseIf Calibration.PressureMode = 3 Then
            If DP.Pressure_BAR > 0 Then
                Pressure = 0
            Else
                Pressure = DP.Pressure_BAR
            End If
        End If

        DP.RevPerMinute = pp.RevPerMinute
        ' Each status bit becomes 0 or 1 by masking and dividing by the same mask. For example,
        ' UEGOStatus 21 (bits 1, 4 and 16) sets Ready, CJ125Error and HeaterOpenError and clears
        ' the rest.
        DP.UEGO_Ready = (pp.UEGOStatus And 1) / 1
        DP.UEGO_HeaterOpenError = (pp.UEGOStatus And 16) / 16
        DP.UEGO_CJ125Error = (pp.UEGOStatus And 4) / 4
        DP.UEGO_SensorHeatingUp = (pp.UEGOStatus And 8) / 8
        DP.UEGO_LowVoltageError = (pp.UEGOStatus And 2) / 2
        'MH-106 flag bit changed # 32
        DP.UEGO_HeaterTimeOutError = (pp.UEGOStatus And 32) / 32
        DP.UEGO_HeaterShortError = (pp.UEGOStatus And 64) / 64
        DP.UEGO_HeaterOvertempError = (pp.UEGOStatus And 128) / 128

        ' AlarmTimerFlags packs a 14-bit count in bits 0-13 and two flags in bits 14 and 15;
        ' &H4032 gives AlarmTimer 500, CalibrationChanged 1 and LoggingStarted 0.
        DP.AlarmTimer = (pp.AlarmTimerFlags And &H3FFF) * m_ALARM_TIMER_SCALER
        DP.CalibrationChanged = (pp.AlarmTimerFlags And &H4000) / &H4000
        DP.LoggingStarted = (pp.AlarmTimerFlags And &H8000) / &H8000

        ' ResetTimerFlags packs a 13-bit count in bits 0-12 and the alarm source in bits 13-15;
        ' &H4064 gives ResetTimer 1000 and AlarmSource 2 (HighAFR).
        DP.ResetTimer = (pp.ResetTimerFlags And &H1FFF) * m_RESET_TIMER_SCALER
        DP.AlarmSource = (pp.ResetTimerFlags And &HE000) / &H2000

        ' Any non-zero source, named or not, counts as an alarm.
        If DP.AlarmSource <> eAlarmSource.NoSource Then
            DP.AlarmOnFlag = 1
        Else
            DP.AlarmOnFlag = 0
        End If

        ' Both limits use the same Pressure, so they are evaluated on the same breakpoint segment.
        DP.LowerLimit = ComputeThreshold(Pressure, eThresholdLevel.Low, Calibration)
        DP.UpperLimit = ComputeThreshold(Pressure, eThresholdLevel.High, Calibration)
        DP.AlarmDelayTime = Calibration.GuardTime
        ' The calibration's AlarmResetTime is multiplied by 1000 (5 becomes 5000), while GuardTime
        ' is copied unscaled.
        DP.AlarmResetTime = Calibration.AlarmResetTime * 1000

        Return DP
    End Function

    ''' <summary>
    ''' Evaluates the piecewise-linear low or high limit curve at Pressure. It first finds the
    ''' breakpoint segment and then applies that segment's slope and intercept, clamping to the end
    ''' limits outside the breakpoint range.
    ''' </summary>
    Private Function ComputeThreshold(ByVal Pressure As Single, ByVal LowHigh As eThresholdLevel, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData)
        Dim I As Integer = 0
        ' These default breakpoints stay in use only when PressureMode is not 0 to 3; otherwise
        ' the calibration's array for that mode replaces them.
        Dim Breakpoints() As Single = {-8, -4, 0, 4, 8, 12, 16, 20, 24, 28, 32}
        Dim PressureLimit As Single
        Dim Threshold As Single

        ' A NaN pressure skips the curves and returns the fixed value 8, or 8/14.7 (about 0.544)
        ' in AFR mode.
        If Double.IsNaN(Pressure) Then
            PressureLimit = 8

            If Calibration.AFRMode = CWidebandFailsafe.eAFRMode.AFR Then PressureLimit = PressureLimit / 14.7
            Return PressureLimit
        End If

        ' Select the breakpoints for the PressureMode
        If Calibration.PressureMode = 0 Then
            Breakpoints = Calibration.BreakpointsPSIg_InHg
        ElseIf Calibration.PressureMode = 1 Then
            Breakpoints = Calibration.BreakpointsBAR
        ElseIf Calibration.PressureMode = 2 Then
            Breakpoints = Calibration.BreakpointsVACInHg
        ElseIf Calibration.PressureMode = 3 Then
            Breakpoints = Calibration.BreakpointsVACBar
        End If

        For I = 0 To Breakpoints.GetUpperBound(0)
            If I = Breakpoints.GetUpperBound(0) Then
                Exit For
            ElseIf Pressure >= Breakpoints(I) And Pressure < Breakpoints(I + 1) Then
                Exit For
            ElseIf Pressure = Breakpoints(10) Then
                I = 9
                Exit For
            End If
        Next

        ' At this point, the i-th index is the eq for the segment where the lowerlimit applies
        ' Line equations are y(x) = m*x+b
        If LowHigh = eThresholdLevel.Low Then
            ' Below the first breakpoint the first LowerLimit entry is used as is, and above the
            ' last breakpoint the last entry is used. In between, the segment line applies, so the
            ' slope and intercept arrays need an entry for every segment index the loop can
            ' select.
            If Pressure < Breakpoints(Breakpoints.GetLowerBound(0)) Then
                Threshold = Calibration.LowerLimit(Calibration.LowerLimit.GetLowerBound(0))
            ElseIf Pressure > Breakpoints(Breakpoints.GetUpperBound(0)) Then
                Threshold = Calibration.LowerLimit(Calibration.LowerLimit.GetUpperBound(0))
            Else
                Threshold = (Calibration.LowerLimitSlope(I) * Pressure) + Calibration.LowerLimitIntercept(I)
            End If
        Else
            ' The same selection for the upper curve, using UpperLimit and its slope and intercept
            ' arrays.
            If Pressure < Breakpoints(Breakpoints.GetLowerBound(0)) Then
                Threshold = Calibration.UpperLimit(Calibration.UpperLimit.GetLowerBound(0))
            ElseIf Pressure > Breakpoints(Breakpoints.GetUpperBound(0)) Then
                Threshold = Calibration.UpperLimit(Calibration.UpperLimit.GetUpperBound(0))
            Else
                Threshold = (Calibration.UpperLimitSlope(I) * Pressure) + Calibration.UpperLimitIntercept(I)
            End If
        End If

        ' In AFR mode the result is divided by 14.7, the same factor the exports and the AFR
        ' property multiply by; a limit of 13.23 becomes 0.9.
        If Calibration.AFRMode = CWidebandFailsafe.eAFRMode.AFR Then Threshold = Threshold / 14.7

        Return Threshold
    End Function

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Adds a new point to the log
    ''' </summary>
    ''' <param name="PP">The PointPair with the new values</param>
    Public Sub Add(ByVal PP As CWidebandFailsafe.PointPair, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData)
        ' Convert runs with the calibration given now, so the stored limits and reset time do not
        ' follow later calibration changes.
        m_DataPoints.Add(Convert(PP, Calibration))
    End Sub

    ''' <summary>
    ''' Adds several points to the log
    ''' </summary>
    ''' <param name="PPArray">The PointPair with the new values</param>
    Public Sub Add(ByVal PPArray() As CWidebandFailsafe.PointPair, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData)
        ' Points are appended in array order after any points already in the log.
        For I As Integer = 0 To PPArray.GetUpperBound(0)
            m_DataPoints.Add(Convert(PPArray(I), Calibration))
        Next
    End Sub

    ''' <summary>
    ''' Create a new datalog from a hex file
    ''' </summary>
    ''' <param name="FilePath">The path of the hex file</param>
    ''' <param name="Calibration">The calibration of the device when this file was created</param>
    Public Sub FromHEX(ByVal FilePath As String, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData)
        ' The file is opened read-only before the Try, so a missing file throws to the caller and
        ' nothing is added.
        Dim FS As New System.IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)
        ' Fields not read from the file, such as RevPerMinute and UEGOStatus, are never set here,
        ' so every point loaded from the file carries the same value for them.
        Dim PP As CWidebandFailsafe.PointPair
        Dim BR As New BinaryReader(FS)

        Try
            ' Each record is four little-endian UInt16 values. Only Pressure, Lambda and the two
            ' flag words are read from the file. The loop ends only through an exception, normally
            ' at end of file, and a trailing partial record is dropped. Any other read error goes
            ' to the caller; the file is closed either way.
            Do
                PP.Pressure = BR.ReadUInt16()
                PP.Lambda = BR.ReadUInt16()
                PP.AlarmTimerFlags = BR.ReadUInt16()
                PP.ResetTimerFlags = BR.ReadUInt16()

                ' Points are appended to whatever the log already holds, so call Clear first to
                ' load a file on its own.
                Me.Add(PP, Calibration)
            Loop
        Catch ex As EndOfStreamException
            ' Reaching the end shows a message box and returns; the points read so far stay in the
            ' log.
            MsgBox("end of file")
            Exit Sub
        Finally
            BR.Close()
        End Try
    End Sub

#Region "Export Functions"

    ''' <summary>
    ''' Save the datalog to an STF file
    ''' </summary>
    ''' <param name="FilePath">The path to the file to be created/overwritten</param>
    ''' <param name="Calibration">The device calibration at the time this datalog was created</param>
    Public Function ToSTF(ByVal FilePath As String, ByVal Calibration As CWidebandFailsafe.sDeviceConfigurationData) As Boolean
        ' Builds one array per STF channel, fills them all in a single pass over the log, adds the
        ' channels and notes, and then writes the file. Any exception is shown in a message box
        ' and returns False.
        Try
            ' An empty log gives MaxIndex -1, which makes every array zero-length.
            Dim MaxIndex As Integer = Me.m_DataPoints.Count - 1
            Dim Pressures_PSIg_Array(MaxIndex) As Single
            Dim Lambda_Array(MaxIndex) As Single
            Dim RevPerMin(MaxIndex) As Single
            Dim AlarmThreshold_UpperLimit_Array(MaxIndex) As Single
            Dim AlarmThreshold_LowerLimit_Array(MaxIndex) As Single
            Dim AlarmDelayTimer_Array(MaxIndex) As Single
            Dim ResetTimer_Array(MaxIndex) As Single
            Dim AlarmDelayTime_Array(MaxIndex) As Single
            Dim AlarmResetTime_Array(MaxIndex) As Single

            Dim UEGO_Ready(MaxIndex) As Byte
            Dim UEGO_Controller_Error(MaxIndex) As Byte
            Dim UEGO_UnderVoltage_Error(MaxIndex) As Byte
            Dim UEGO_HeatingUp(MaxIndex) As Byte
            Dim UEGO_Heater_OpenError(MaxIndex) As Byte
            Dim UEGO_Heater_Shorted_Error(MaxIndex) As Byte
            Dim UEGO_Heater_OverHeat_Error(MaxIndex) As Byte
            Dim UEGO_Heater_Timeout_Error(MaxIndex) As Byte

            Dim AlarmStatus_Array(MaxIndex) As Byte
            Dim AlarmSource_Array(MaxIndex) As Byte
            Dim CalibrationChanged_Array(MaxIndex) As Byte
            Dim LoggingStarted_Array(MaxIndex) As Byte

            Dim I As Integer
            Dim DP As m_DataPoint
            Dim Notes As String

            ' LastMark holds the time of the previous sample that had LoggingStarted set, so
            ' within a run of consecutive flagged samples only the first can produce a mark.
            Dim LastMark As UInt32 = 0
            Dim STF As New GALRILOR.Emerald4.STFLog

            I = 0

            For Each DP In Me.m_DataPoints
                Pressures_PSIg_Array(I) = DP.Pressure_PSIg
                ' Lambda and both limits are multiplied by 14.7 for the AFR channels, so lambda
                ' 0.9 is written as 13.23.
                Lambda_Array(I) = DP.Lambda * 14.7
                RevPerMin(I) = DP.RevPerMinute

                UEGO_Ready(I) = DP.UEGO_Ready
                UEGO_UnderVoltage_Error(I) = DP.UEGO_LowVoltageError
                UEGO_Controller_Error(I) = DP.UEGO_CJ125Error
                UEGO_HeatingUp(I) = DP.UEGO_SensorHeatingUp
                UEGO_Heater_OpenError(I) = DP.UEGO_HeaterOpenError
                UEGO_Heater_Timeout_Error(I) = DP.UEGO_HeaterTimeOutError
                UEGO_Heater_Shorted_Error(I) = DP.UEGO_HeaterShortError
                UEGO_Heater_OverHeat_Error(I) = DP.UEGO_HeaterOvertempError
                AlarmThreshold_LowerLimit_Array(I) = DP.LowerLimit * 14.7
                AlarmThreshold_UpperLimit_Array(I) = DP.UpperLimit * 14.7
                ' Alarm status is recomputed from the source here and matches AlarmOnFlag.
                If DP.AlarmSource <> eAlarmSource.NoSource Then
                    AlarmStatus_Array(I) = 1
                Else
                    AlarmStatus_Array(I) = 0
                End If
                AlarmSource_Array(I) = DP.AlarmSource
                CalibrationChanged_Array(I) = DP.CalibrationChanged

                LoggingStarted_Array(I) = DP.LoggingStarted
                ' Adds a mark only when this flagged sample is more than 50 ms after the previous
                ' flagged one; flags at samples 5, 6, 7 and 20 give marks at 250 ms and 1000 ms.
                ' The first comparison is against 0, so a flag at sample 0 or 1 gives no mark.
                If DP.LoggingStarted Then
                    Dim Mark As GALRILOR.Emerald4.STFMark = New GALRILOR.Emerald4.STFMark(GALRILOR.Emerald4.STFMarkType.LoggingPaused, CUInt(I * 50.0))
                    If Math.Abs(Mark.Milliseconds - LastMark) > 50.0 Then
                        STF.Marks.Add(Mark)
                    End If
                    LastMark = Mark.Milliseconds
                End If

                AlarmDelayTimer_Array(I) = DP.AlarmTimer
                ResetTimer_Array(I) = DP.ResetTimer
                AlarmDelayTime_Array(I) = DP.AlarmDelayTime
                AlarmResetTime_Array(I) = DP.AlarmResetTime

                I += 1
            Next

            ' Every channel is declared at Hz20, which matches the 50 ms per sample used for the
            ' marks above and for the time column in ToCSV.
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Engine Speed", STFLoggingRates.Hz20, "angular_speed:rpm", RevPerMin, STFMinMaxMode.AutoMinAutoMax, 0, 8000))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Manifold Pressure", STFLoggingRates.Hz20, "pressure:psi", Pressures_PSIg_Array, STFMinMaxMode.AutoMinAutoMax, -12, 30))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("AFR", STFLoggingRates.Hz20, "afr:AFR Gasoline", Lambda_Array, STFMinMaxMode.AutoMinAutoMax, 8, 18))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("AFR Upper Limit", STFLoggingRates.Hz20, "afr:AFR Gasoline", AlarmThreshold_UpperLimit_Array, STFMinMaxMode.AutoMinAutoMax, 8, 18))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("AFR Lower Limit", STFLoggingRates.Hz20, "afr:AFR Gasoline", AlarmThreshold_LowerLimit_Array, STFMinMaxMode.AutoMinAutoMax, 8, 18))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Alarm Delay Counter", STFLoggingRates.Hz20, "time:ms", AlarmDelayTimer_Array, STFMinMaxMode.AutoMinAutoMax, 0, 1000))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Alarm Delay Limit", STFLoggingRates.Hz20, "time:ms", AlarmDelayTime_Array, STFMinMaxMode.AutoMinAutoMax, 0, 1000))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Alarm Reset Counter", STFLoggingRates.Hz20, "time:ms", ResetTimer_Array, STFMinMaxMode.AutoMinAutoMax, 0, 10000)) ' 0 - 10,000
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Single)("Alarm Reset Limit", STFLoggingRates.Hz20, "time:ms", AlarmResetTime_Array, STFMinMaxMode.AutoMinAutoMax, 0, 10000)) ' 0 - 10,000
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("Calibration Changed", STFLoggingRates.Hz20, String.Empty, CalibrationChanged_Array, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("Alarm Status", STFLoggingRates.Hz20, String.Empty, AlarmStatus_Array, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("Alarm Source", STFLoggingRates.Hz20, String.Empty, AlarmSource_Array, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Ready", STFLoggingRates.Hz20, String.Empty, UEGO_Ready, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Low Voltage Error", STFLoggingRates.Hz20, String.Empty, UEGO_UnderVoltage_Error, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Controller Error", STFLoggingRates.Hz20, String.Empty, UEGO_Controller_Error, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Heating Up", STFLoggingRates.Hz20, String.Empty, UEGO_HeatingUp, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Heater Open Error", STFLoggingRates.Hz20, String.Empty, UEGO_Heater_OpenError, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Heater Timeout", STFLoggingRates.Hz20, String.Empty, UEGO_Heater_Timeout_Error, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Heater Shorted", STFLoggingRates.Hz20, String.Empty, UEGO_Heater_Shorted_Error, STFMinMaxMode.AutoMinAutoMax, 0, 5))
            STF.Channels.Add(GALRILOR.Emerald4.STFChannel.Create(Of Byte)("UEGO Heater Overheat", STFLoggingRates.Hz20, String.Empty, UEGO_Heater_OverHeat_Error, STFMinMaxMode.AutoMinAutoMax, 0, 5))

            ' These notes list the numeric Alarm Source values written to that channel.
            Notes = "Alarm Source:" & vbCrLf & _
                    "NoSource = 0," & vbCrLf & _
                    "LowAFR = 1," & vbCrLf & _
                    "HighAFR = 2," & vbCrLf & _
                    "UEGOSensor = 3," & vbCrLf & _
                    "AlarmTest = 4"
            STF.Notes = Notes

            STF.WriteToFile(FilePath)

            ' This line is reached only if WriteToFile returned without throwing.
            ToSTF = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Write this datalog to a CSV
    ''' </summary>
    ''' <param name="FilePath">The path of the file to be created/overwritten</param>
    ''' <returns>True if success, false otherwise</returns>
    Public Function ToCSV(ByVal FilePath As String) As Boolean
        Try
            ' FileMode.Create creates the file or truncates an existing one, and the Using block
            ' closes the writer, and with it the stream, even when an exception is thrown inside
            ' it.
            Dim FS As New IO.FileStream(FilePath, IO.FileMode.Create, IO.FileAccess.Write)
            Using SW As New IO.StreamWriter(FS)
                Dim DP As m_DataPoint
                Dim ElapsedTime As Single

                ' The column order must match the order of the values in each row written below.
                SW.WriteLine("Time (s),Pressure (inHg/PSIg),Lower Limit (Lambda),Lambda,Upper Limit (Lambda),Alarm Status,Alarm Source,Calibration Changed,Logging Started,Alarm Delay Counter (ms),Alarm Reset Counter (ms),Alarm Delay Limit (ms),Alarm Reset Limit (s)")
                ElapsedTime = 0

                For Each DP In Me.m_DataPoints
                    ' Pressure is rounded to a whole number by CInt, which rounds halves to even
                    ' (2.5 gives 2, 3.5 gives 4); all other values use default ToString
                    ' formatting.
                    SW.WriteLine(ElapsedTime.ToString("F3") & "," & CInt(DP.Pressure_PSIg_InHg).ToString & "," & DP.LowerLimit.ToString & "," & DP.Lambda.ToString & "," & DP.UpperLimit.ToString & "," & DP.AlarmOnFlag.ToString & "," & CInt(DP.AlarmSource).ToString & "," & DP.CalibrationChanged.ToString & "," & DP.LoggingStarted.ToString & "," & DP.AlarmTimer.ToString & "," & DP.ResetTimer.ToString & "," & DP.AlarmDelayTime.ToString & "," & DP.AlarmResetTime.ToString)
                    ' Time advances 0.05 s per row, so row n shows n*0.05 to three decimals:
                    ' 0.000, 0.050, 0.100 and so on.
                    ElapsedTime += 0.05
                Next

            End Using
            ToCSV = True
        Catch ex As Exception
            ' Unlike ToSTF, a failure here shows no message and only returns False.
            ToCSV = False
        End Try
    End Function

#End Region

#End Region

#Region "Public Properties/Indexers"

    ''' <summary>
    ''' Clears the log
    ''' </summary>
    Public Sub Clear()
        ' Removes all points; call it before FromHEX when the log should hold only that file.
        m_DataPoints.Clear()
    End Sub

    ''' <summary>
    ''' Gets the number of points in the log
    ''' </summary>
    ''' <returns>Number of points in the log</returns>
    Public ReadOnly Property Count() As Integer
        Get
            Return m_DataPoints.Count
        End Get
    End Property

    ''' <summary>
    ''' Gets the last MaxPoints pressures from the log in psi/inHg
    ''' </summary>
    ''' <param name="MaxPoints">The maximum number of points to be returned</param>
    ''' <returns>Array of pressure values</returns>
    Default Public ReadOnly Property Pressure_PSIgInHg(ByVal MaxPoints As Integer) As System.Array
        Get
            ' As the default property, log(30) returns this pressure window.
            Dim J As Integer = 0
            Dim I As Integer = 0
            Dim DP As m_DataPoint
            Dim Output() As Single

            ' All points are returned when MaxPoints covers the log; otherwise the newest
            ' MaxPoints are returned, starting at Count - MaxPoints. With Count 100 and MaxPoints
            ' 30 the result is points 70 to 99, oldest first. An empty log or MaxPoints 0 gives an
            ' empty array.
            If MaxPoints >= Me.m_DataPoints.Count Then
                ReDim Output(Me.m_DataPoints.Count - 1)
                I = 0
            Else
                ReDim Output(MaxPoints - 1)
                I = Me.m_DataPoints.Count - MaxPoints
            End If

            For J = 0 To Output.GetUpperBound(0)
                DP = Me.m_DataPoints(I)
                Output(J) = DP.Pressure_PSIg_InHg
                I = I + 1
            Next

            Return Output
        End Get
    End Property

    ''' <summary>
    ''' Gets the last MaxPoints pressures from the log in BAR
    ''' </summary>
    ''' <param name="MaxPoints">The maximum number of points to be returned</param>
    ''' <returns>Array of pressure values</returns>
    Public ReadOnly Property Pressure_BAR(ByVal MaxPoints As Integer) As System.Array
        Get
            Dim J As Integer = 0
            Dim I As Integer = 0
            Dim DP As m_DataPoint
            Dim Output() As Single

            ' Uses the same window rule as Pressure_PSIgInHg and returns the bar values computed
            ' in Convert.
            If MaxPoints >= Me.m_DataPoints.Count Then
                ReDim Output(Me.m_DataPoints.Count - 1)
                I = 0
            Else
                ReDim Output(MaxPoints - 1)
                I = Me.m_DataPoints.Count - MaxPoints
            End If

            For J = 0 To Output.GetUpperBound(0)
                DP = Me.m_DataPoints(I)
                Output(J) = DP.Pressure_BAR
                I = I + 1
            Next

            Return Output
        End Get
    End Property

    ''' <summary>
    ''' Gets the last MaxPoints lambda values from the log
    ''' </summary>
    ''' <param name="MaxPoints">The maximum number of points to be returned</param>
    ''' <returns>Array of lambda values</returns>
    Public ReadOnly Property Lambda(ByVal MaxPoints As Integer) As System.Array
        Get
            Dim J As Integer = 0
            Dim I As Integer = 0
            Dim DP As m_DataPoint
            Dim Output() As Single

            ' Uses the same window rule; the values are the clamped lambda from Convert.
            If MaxPoints >= Me.m_DataPoints.Count Then
                ReDim Output(Me.m_DataPoints.Count - 1)
                I = 0
            Else
                ReDim Output(MaxPoints - 1)
                I = Me.m_DataPoints.Count - MaxPoints
            End If

            For J = 0 To Output.GetUpperBound(0)
                DP = Me.m_DataPoints(I)
                Output(J) = DP.Lambda
                I = I + 1
            Next

            Return Output
        End Get
    End Property

    ''' <summary>
    ''' Gets the last MaxPoints AFR values from the log
    ''' </summary>
    ''' <param name="MaxPoints">The maximum number of points to be returned</param>
    ''' <returns>Array of AFR values</returns>
    Public ReadOnly Property AFR(ByVal MaxPoints As Integer) As System.Array
        Get
            Dim J As Integer = 0
            Dim I As Integer = 0
            Dim DP As m_DataPoint
            Dim Output() As Single

            If MaxPoints >= Me.m_DataPoints.Count Then
                ReDim Output(Me.m_DataPoints.Count - 1)
                I = 0
            Else
                ReDim Output(MaxPoints - 1)
                I = Me.m_DataPoints.Count - MaxPoints
            End If

            For J = 0 To Output.GetUpperBound(0)
                DP = Me.m_DataPoints(I)
                ' Uses the same window rule and multiplies each lambda by 14.7, so 1.0 gives 14.7.
                Output(J) = DP.Lambda * 14.7
                I = I + 1
            Next

            Return Output
        End Get
    End Property

#End Region

End Class
