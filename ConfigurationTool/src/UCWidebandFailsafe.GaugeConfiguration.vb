' Loads a gauge's settings from the device data object into this control's editors, writes the
' edited values back, and keeps the LED colour preview and the bar-graph segment ranges
' consistent. PiGetGaugeConfiguration decodes numeric codes and the per-LED BarGraphLED array into
' radio choices and five TrackBarRange values. It marks the data as initialised and starts
' tmrConfigurationSave. PiSetGaugeConfiguration does the reverse and does nothing before that load
' has run. The RGB sliders, the preset radio group and the preview panels drive each other through
' PiSetGaugeColor and PiCheckPresetColors. Range edits set m_barGraphChanged, which the next write
' copies into the device data and then clears.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevComponents.DotNetBar

Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Copies m_WidebandFailsafe.GaugeConfigurationData into the editors. Simple options are mapped
    ''' from code to item text, and BarGraphLED is scanned once, left to right, with the shared
    ''' cursor i to recover the start and end of each coloured segment.
    ''' </summary>
    Private Sub PiGetGaugeConfiguration()
        'Set From the Device
        Dim GrnLEDEndPoint As Byte
        ' These Byte points default to 0, so a segment that is disabled or not found in the array
        ' is shown as the range 0 to 0, or with only its start set.
        Dim GrnLEDStartPoint As Byte
        Dim PostOrgLEDEndPoint As Byte
        Dim PostOrgLEDStartPoint As Byte
        Dim PostRedLEDEndPoint As Byte
        Dim PostRedLEDStartPoint As Byte
        Dim PreOrgLEDEndPoint As Byte
        Dim PreOrgLEDStartPoint As Byte
        Dim PreRedLEDEndPoint As Byte
        Dim PreRedLEDStartPoint As Byte
        Try

            ' Set before anything else, so PiSetGaugeConfiguration accepts writes from here on,
            ' even if a later step throws and the Catch runs.
            m_GaugeDataInitialized = True

            ' Paints the preview from the current slider values and reselects the matching preset,
            ' if there is one.
            PiSetGaugeColor()

            ' Only codes 0 and 1 are mapped. Any other value leaves the previous selection without
            ' the message the groups below show.
            If (m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 0) Then
                radioDimmer.EditValue = "12V"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 1) Then
                radioDimmer.EditValue = "GND"
            End If

            ' The faceplate colour comes from the application settings, not the device. Assigning
            ' EditValue can raise radioFaceplateColor_SelectedIndexChanged, which saves the
            ' settings again.
            If (My.Settings.FacePlateColor = "WHITE") Then
                radioFaceplateColor.EditValue = "WHITE"
            ElseIf (My.Settings.FacePlateColor = "BLACK") Then
                radioFaceplateColor.EditValue = "BLACK"
            End If


            ' An out-of-range code shows a message, keeps the previous selection and lets the load
            ' carry on.
            If (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 0) Then
                radioFlashSpeed.EditValue = "Slow"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 1) Then
                radioFlashSpeed.EditValue = "Fast"
            Else
                MsgBox("Invalid Calibration Value")
            End If

            If (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 0) Then
                radioFlashType.EditValue = "Nothing"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 1) Then
                radioFlashType.EditValue = "Mode 1"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 2) Then
                radioFlashType.EditValue = "Mode 2"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 3) Then
                radioFlashType.EditValue = "Mode 3"
            Else
                MsgBox("Invalid Calibration Value")
            End If

            ' These item texts must match the Select Case strings in PiSetGaugeConfiguration
            ' exactly, or a round trip will fail with "Invalid Calibration Value".
            If (m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 0) Then
                radioDisplay.EditValue = "InHg / PSIg"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 1) Then
                radioDisplay.EditValue = "Bar"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 2) Then
                radioDisplay.EditValue = "Lambda"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 3) Then
                radioDisplay.EditValue = "AFR"
            Else
                MsgBox("Invalid Calibration Value")
            End If

            If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 0) Then
                radioBarGraph.EditValue = "InHg / PSIg"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 1) Then
                radioBarGraph.EditValue = "Vacuum (InHg)"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 2) Then
                radioBarGraph.EditValue = "Lambda"
            ElseIf (m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 3) Then
                radioBarGraph.EditValue = "AFR"
            Else
                MsgBox("Invalid Calibration Value")
            End If

            Dim i As Integer = 0
            ' CBool treats any nonzero byte as checked, which matches the 255 the writer stores
            ' for True.
            cbPreRedLED.Checked = CBool(m_WidebandFailsafe.GaugeConfigurationData.PreRedEnable)
            cbPreOrgLED.Checked = CBool(m_WidebandFailsafe.GaugeConfigurationData.PreOrgEnable)
            cbPostRedLED.Checked = CBool(m_WidebandFailsafe.GaugeConfigurationData.PostRedEnable)
            cbPostOrgLED.Checked = CBool(m_WidebandFailsafe.GaugeConfigurationData.postOrgEnable)

            ' BarGraphLED holds one code per LED: 0 off, 1 red, 3 orange, 2 green. Segments are
            ' read in order pre red, pre orange, green, post orange, post red, with runs of 0
            ' skipped between them. Leading zeros are skipped only when index 0 is off.
            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(0) = 0) Then
                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) <> 0) Then
                            Exit Do
                        End If

                        i += 1
                    Loop
                End If
            End If


            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (Not (m_WidebandFailsafe.GaugeConfigurationData.PreRedEnable = 0)) Then
                    ' Array index i is trackbar position i - 1, because the writer stores position
                    ' p at index p + 1. Example: red at indexes 4 to 6 gives start 3 and, after
                    ' the loop, end 5.
                    PreRedLEDStartPoint = CType(i - 1, Byte) ' define start point

                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 1)) Then
                            Exit Do '' break out of this loop if LED is NOT pre red
                        Else
                            ' Updated for each matching LED, so it ends as the position of the
                            ' last LED in the run. If the first LED checked is not red, the end
                            ' stays 0.
                            PreRedLEDEndPoint = CType(i - 1, Byte) ' define end point
                        End If

                        i += 1
                    Loop
                End If
            End If


            ' Skips the gap of unlit LEDs after the previous segment, but only when the cursor is
            ' on an unlit LED.
            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0) Then
                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0)) Then
                            Exit Do
                        End If

                        i += 1
                    Loop
                End If
            End If

            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (Not (m_WidebandFailsafe.GaugeConfigurationData.PreOrgEnable = 0)) Then
                    PreOrgLEDStartPoint = CType(i - 1, Byte)

                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        ' Orange uses code 3 for both orange segments. Which one a run belongs to
                        ' depends only on where the cursor is in this fixed order.
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 3)) Then
                            Exit Do
                        Else
                            PreOrgLEDEndPoint = CType(i - 1, Byte)
                        End If

                        i += 1
                    Loop
                End If
            End If

            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0) Then
                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0)) Then
                            Exit Do
                        End If

                        i += 1
                    Loop
                End If
            End If

            ' Green is read without checking an enable flag, matching the writer, which always
            ' fills the green range.
            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                GrnLEDStartPoint = CType(i - 1, Byte)

                Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                    If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 2)) Then
                        Exit Do
                    Else
                        GrnLEDEndPoint = CType(i - 1, Byte)
                    End If

                    i += 1
                Loop
            End If

            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0) Then
                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0)) Then
                            Exit Do
                        End If

                        i += 1
                    Loop
                End If
            End If

            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                ' Post orange is read only when its enable flag is nonzero. Otherwise the cursor
                ' stays put and the next block sees this run.
                If (Not (m_WidebandFailsafe.GaugeConfigurationData.postOrgEnable = 0)) Then
                    PostOrgLEDStartPoint = CType(i - 1, Byte)

                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 3)) Then
                            Exit Do
                        Else
                            PostOrgLEDEndPoint = CType(i - 1, Byte)
                        End If

                        i += 1
                    Loop
                End If
            End If

            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(0) = 0) Then
                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 0)) Then
                            Exit Do
                        End If

                        i += 1
                    Loop
                End If
            End If

            ' Post red also uses code 1, so it can be told apart from pre red only by its place
            ' after the green and orange runs.
            If i < CWidebandFailsafe.NUMBEROFLEDS Then
                If (Not (m_WidebandFailsafe.GaugeConfigurationData.PostRedEnable = 0)) Then
                    PostRedLEDStartPoint = CType(i - 1, Byte)

                    Do Until i > CWidebandFailsafe.NUMBEROFLEDS - 1
                        If (Not (m_WidebandFailsafe.GaugeConfigurationData.BarGraphLED(i) = 1)) Then
                            Exit Do
                        Else
                            PostRedLEDEndPoint = CType(i - 1, Byte)
                        End If

                        i += 1
                    Loop
                End If
            End If

            ' Assigning EditValue can raise each range's EditValueChanged. For pre red, that
            ' redraws its view and sets m_barGraphChanged to 1.
            Me.rangePreRedLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(PreRedLEDStartPoint, PreRedLEDEndPoint)
            Me.rangePreOrgLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(PreOrgLEDStartPoint, PreOrgLEDEndPoint)
            Me.rangeGrnLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(GrnLEDStartPoint, GrnLEDEndPoint)
            Me.rangePostOrgLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(PostOrgLEDStartPoint, PostOrgLEDEndPoint)
            Me.rangePostRedLED.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(PostRedLEDStartPoint, PostRedLEDEndPoint)

            ' Enable or disable each optional segment only after its range is in place, following
            ' the checkbox state loaded from the device.
            If (cbPreRedLED.Checked) Then
                PreRedLED_Enable()
            Else
                PreRedLED_Disable()
            End If

            If (cbPreOrgLED.Checked) Then
                PreOrgLED_Enable()
            Else
                PreOrgLED_Disable()
            End If

            If (cbPostOrgLED.Checked) Then
                PostOrgLED_Enable()
            Else
                PostOrgLED_Disable()
            End If

            If (cbPostRedLED.Checked) Then
                PostRedLED_Enable()
            Else
                PostRedLED_Disable()
            End If

            ' The save timer is started only when the whole load succeeds. If an exception is
            ' thrown, it is left as it was.
            tmrConfigurationSave.Enabled = True

        Catch ex As Exception
            ' Any exception ends the load here. This includes the overflow from CType(i - 1, Byte)
            ' when an enabled run starts at index 0.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editors back into GaugeConfigurationData. Radio texts are mapped to codes, and
    ''' BarGraphLED is rebuilt from the enabled ranges at trackbar position plus 1.
    ''' </summary>
    Private Sub PiSetGaugeConfiguration()
        Dim i As Integer
        Dim GrnLEDEndPoint As Integer
        Dim GrnLEDStartPoint As Integer
        Dim PostOrgLEDEndPoint As Integer
        Dim PostOrgLEDStartPoint As Integer
        Dim PostRedLEDEndPoint As Integer
        Dim PostRedLEDStartPoint As Integer
        Dim PreOrgLEDEndPoint As Integer
        Dim PreOrgLEDStartPoint As Integer
        Dim PreRedLEDEndPoint As Integer
        Dim PreRedLEDStartPoint As Integer

        ' Skips the write until a device object exists and PiGetGaugeConfiguration has filled the
        ' editors, so default editor values never overwrite device data.
        If (Not (m_WidebandFailsafe Is Nothing) And m_GaugeDataInitialized) Then

            ' If the dimmer value is neither text, DimmerInvert keeps its old value with no
            ' message.
            If (radioDimmer.EditValue = "12V") Then
                m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 0
            ElseIf (radioDimmer.EditValue = "GND") Then
                m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 1
            End If

            If (radioFlashSpeed.EditValue = "Slow") Then
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 0
            ElseIf (radioFlashSpeed.EditValue = "Fast") Then
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 1
            Else
                MsgBox("Invalid Calibration Value")
            End If


            'AlarmFlashType
            Select Case radioFlashType.EditValue
                Case "Nothing"
                    m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 0

                Case "Mode 1"
                    m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 1

                Case "Mode 2"
                    m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 2

                Case "Mode 3"
                    m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 3

                Case Else
                    MsgBox("Invalid Calibration Value")

            End Select


            'DisplayOption
            Select Case radioDisplay.EditValue
                Case "InHg / PSIg"
                    m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 0

                Case "Bar"
                    m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 1

                Case "Lambda"
                    m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 2

                Case "AFR"
                    m_WidebandFailsafe.GaugeConfigurationData.DisplayOption = 3

                Case Else
                    MsgBox("Invalid Calibration Value")

            End Select


            'BarGraphOption
            Select Case radioBarGraph.EditValue
                Case "InHg / PSIg"
                    m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 0

                Case "Vacuum (InHg)"
                    m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 1

                Case "Lambda"
                    m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 2

                Case "AFR"
                    m_WidebandFailsafe.GaugeConfigurationData.BarGraphOption = 3

                Case Else
                    MsgBox("Invalid Calibration Value")

            End Select


            With m_WidebandFailsafe

                ' Clears every LED first, so disabled segments and gaps between ranges are sent as
                ' off (0).
                For i = 0 To CWidebandFailsafe.NUMBEROFLEDS - 1
                    .GaugeConfigurationData.BarGraphLED(i) = 0
                Next

                If (cbPreRedLED.Checked) Then
                    ' The +1 shift is undone by the reader's i - 1. Example: a range of 3 to 5
                    ' writes indexes 4 to 6. Maximum + 1 must be a valid BarGraphLED index.
                    PreRedLEDStartPoint = rangePreRedLED.Value.Minimum + 1
                    PreRedLEDEndPoint = rangePreRedLED.Value.Maximum + 1

                    For i = PreRedLEDStartPoint To PreRedLEDEndPoint
                        .GaugeConfigurationData.BarGraphLED(i) = 1
                    Next
                End If

                If (cbPreOrgLED.Checked) Then
                    PreOrgLEDStartPoint = rangePreOrgLED.Value.Minimum + 1
                    PreOrgLEDEndPoint = rangePreOrgLED.Value.Maximum + 1

                    ' Orange is written as code 3 for both the pre and post segments.
                    For i = PreOrgLEDStartPoint To PreOrgLEDEndPoint
                        .GaugeConfigurationData.BarGraphLED(i) = 3
                    Next
                End If

                ' Green is always written, whatever the checkboxes say.
                GrnLEDStartPoint = rangeGrnLED.Value.Minimum + 1
                GrnLEDEndPoint = rangeGrnLED.Value.Maximum + 1

                For i = GrnLEDStartPoint To GrnLEDEndPoint
                    .GaugeConfigurationData.BarGraphLED(i) = 2
                Next

                ' The write order is pre red, pre orange, green, post orange, post red. Where
                ' ranges overlap, the later segment's code wins at the shared indexes.
                If (cbPostOrgLED.Checked) Then
                    PostOrgLEDStartPoint = rangePostOrgLED.Value.Minimum + 1
                    PostOrgLEDEndPoint = rangePostOrgLED.Value.Maximum + 1

                    For i = PostOrgLEDStartPoint To PostOrgLEDEndPoint
                        .GaugeConfigurationData.BarGraphLED(i) = 3
                    Next
                End If

                If (cbPostRedLED.Checked) Then
                    PostRedLEDStartPoint = rangePostRedLED.Value.Minimum + 1
                    PostRedLEDEndPoint = rangePostRedLED.Value.Maximum + 1

                    For i = PostRedLEDStartPoint To PostRedLEDEndPoint
                        .GaugeConfigurationData.BarGraphLED(i) = 1
                    Next
                End If

                ' Under Visual Basic conversion, True becomes 255 and False becomes 0. The reader
                ' treats any nonzero value as enabled.
                .GaugeConfigurationData.PreRedEnable = CType(cbPreRedLED.Checked, System.Byte)
                .GaugeConfigurationData.PreOrgEnable = CType(cbPreOrgLED.Checked, System.Byte)
                .GaugeConfigurationData.PostRedEnable = CType(cbPostRedLED.Checked, System.Byte)
                .GaugeConfigurationData.postOrgEnable = CType(cbPostOrgLED.Checked, System.Byte)

                ' Passes on whether a range was edited since the last write, then clears the flag
                ' so the change is reported only once.
                m_WidebandFailsafe.GaugeConfigurationData.BarGraphChanged = m_barGraphChanged

                m_barGraphChanged = 0 'reset that we have sent bar graph data to controller

            End With

        End If

    End Sub

    'RGB Slider
    Private Sub sliderRed_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sliderRed.ValueChanged
        ' Shows the value in the caption, then repaints the preview and resyncs the preset radio.
        ' Each of the four slider handlers follows this pattern.
        sliderRed.Text = "Red: " + sliderRed.Value.ToString
        PiSetGaugeColor()
    End Sub

    Private Sub sliderGreen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sliderGreen.ValueChanged
        sliderGreen.Text = "Green: " + sliderGreen.Value.ToString
        PiSetGaugeColor()
    End Sub

    Private Sub sliderBlue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sliderBlue.ValueChanged
        sliderBlue.Text = "Blue: " + sliderBlue.Value.ToString
        PiSetGaugeColor()
    End Sub

    Private Sub sliderIntensity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sliderIntensity.ValueChanged
        sliderIntensity.Text = "LED Display: " + sliderIntensity.Value.ToString
        PiSetGaugeColor()
    End Sub

    ''' <summary>
    ''' Loads the RGB and intensity values of the chosen preset into the sliders. Each slider change
    ''' then repaints the preview through its own handler.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged
        Dim ritems As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup
        Dim strColor As String

        ritems = Me.RadioGroup1.Properties

        ' While the sliders are being set one by one, PiCheckPresetColors may set the index to -1.
        ' This guard keeps that state from loading a preset.
        If (Me.RadioGroup1.SelectedIndex >= 0) Then
            strColor = CStr(ritems.Items(Me.RadioGroup1.SelectedIndex).Value)
            Select Case strColor
                Case "RED"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_RED)
                Case "CIVICWHITE"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_CIVICWHITE)
                Case "DODGEWHITE"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_DODGEWHITE)
                Case "GMTEAL"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_GMTEAL)
                Case "FORDGREEN"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_FORDGREEN)
                Case "BLUE"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_BLUE)
                Case "ORANGE"
                    PiSetSlidersFromRawArray(CWidebandFailsafe.RGB_ORANGE)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Preset arrays are laid out as red, green, blue, intensity. Setting each slider raises its
    ''' ValueChanged handler.
    ''' </summary>
    Private Sub PiSetSlidersFromRawArray(ByVal Colors() As Byte)
        sliderRed.Value = Colors(0)
        sliderGreen.Value = Colors(1)
        sliderBlue.Value = Colors(2)
        sliderIntensity.Value = Colors(3)
    End Sub

    ''' <summary>
    ''' Both faceplate previews get the same RGB colour. Intensity is not part of the preview
    ''' colour, but it is compared when matching presets.
    ''' </summary>
    Private Sub PiSetGaugeColor()

        gaugeWhite.BackColor = Color.FromArgb(sliderRed.Value, sliderGreen.Value, sliderBlue.Value)
        gaugeBlack.BackColor = Color.FromArgb(sliderRed.Value, sliderGreen.Value, sliderBlue.Value)
        PiCheckPresetColors()
    End Sub

    ''' <summary>
    ''' Each index must match the item order of RadioGroup1 and the strings in its
    ''' SelectedIndexChanged handler. The first preset that matches wins, and -1 clears the
    ''' selection when none does.
    ''' </summary>
    Private Function PiCheckPresetColors() As Integer

        'check sliders against colors
        If (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_RED)) Then
            Me.RadioGroup1.SelectedIndex = 0
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_CIVICWHITE)) Then
            Me.RadioGroup1.SelectedIndex = 1
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_DODGEWHITE)) Then
            Me.RadioGroup1.SelectedIndex = 2
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_GMTEAL)) Then
            Me.RadioGroup1.SelectedIndex = 3
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_FORDGREEN)) Then
            Me.RadioGroup1.SelectedIndex = 4
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_BLUE)) Then
            Me.RadioGroup1.SelectedIndex = 5
        ElseIf (PiCheckSlidersForPresetColor(CWidebandFailsafe.RGB_ORANGE)) Then
            Me.RadioGroup1.SelectedIndex = 6
        Else
            Me.RadioGroup1.SelectedIndex = -1 'no button checked
        End If


    End Function

    ''' <summary>
    ''' True only when all four values match, intensity included. Example: the right RGB with a
    ''' different intensity does not select the preset.
    ''' </summary>
    Private Function PiCheckSlidersForPresetColor(ByVal Clr() As Byte) As Boolean
        If (sliderRed.Value = Clr(0)) And (sliderGreen.Value = Clr(1)) And (sliderBlue.Value = Clr(2)) And (sliderIntensity.Value = Clr(3)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Evaluates c5·x⁵ + … + c1·x + c0 term by term. Example: c1 = 2, c0 = 1, others 0, x = 3 gives
    ''' 7.
    ''' </summary>
    Private Function PiEvaluatePolynomial(ByVal c5 As Double, ByVal c4 As Double, ByVal c3 As Double, ByVal c2 As Double, ByVal c1 As Double, ByVal c0 As Double, ByVal x As Double) As Double
        Return ((c5 * (x ^ 5)) + (c4 * (x ^ 4)) + (c3 * (x ^ 3)) + (c2 * (x ^ 2)) + (c1 * (x ^ 1)) + (c0 * (x ^ 0)))
    End Function

    Private Sub radioMaxFlow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Stores the faceplate choice in the application settings and saves them at once on every
    ''' change.
    ''' </summary>
    Private Sub radioFaceplateColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioFaceplateColor.SelectedIndexChanged
        Dim ritems As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup = Me.radioFaceplateColor.Properties
        Select Case ritems.Items(Me.radioFaceplateColor.SelectedIndex).Value
            Case "WHITE"
                My.Settings.FacePlateColor = "WHITE"

            Case "BLACK"
                My.Settings.FacePlateColor = "BLACK"
        End Select

        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Maps the dimmer choice straight into the device data. PiSetGaugeConfiguration also writes
    ''' DimmerInvert from the same control.
    ''' </summary>
    Private Sub radioDimmer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ritems As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup = Me.radioDimmer.Properties
        Select Case ritems.Items(Me.radioDimmer.SelectedIndex).Value
            Case "12V"
                m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 0

            Case "GND"
                m_WidebandFailsafe.GaugeConfigurationData.DimmerInvert = 1

        End Select

    End Sub

    ''' <summary>
    ''' Writes the flash speed code as soon as the choice changes. Setting EditValue during a load
    ''' raises this too, writing back the same code.
    ''' </summary>
    Private Sub radioFlashSpeed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioFlashSpeed.SelectedIndexChanged
        Dim ritems As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup = Me.radioFlashSpeed.Properties
        Select Case ritems.Items(Me.radioFlashSpeed.SelectedIndex).Value
            Case "Slow"
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 0
            Case "Fast"
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashSpeed = 1
        End Select

    End Sub

    ''' <summary>
    ''' Maps by item position rather than by text, so the radio item order must match the
    ''' AlarmFlashType codes.
    ''' </summary>
    Private Sub radioFlashType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioFlashType.SelectedIndexChanged

        Select Case Me.radioFlashType.SelectedIndex
            Case 0
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 0

            Case 1
                m_WidebandFailsafe.GaugeConfigurationData.AlarmFlashType = 1

        End Select

    End Sub


    ''' <summary>
    ''' Clears the old view before drawing the new range, marks the bar graph as changed for the
    ''' next write, and shows the range's endpoints.
    ''' </summary>
    Private Sub rangePreRedLED_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rangePreRedLED.EditValueChanged
        preRedLEDView_Clear()
        preRedLEDView_Update()
        m_barGraphChanged = 1

        lblPreRedLEDMin.Text = "MIN: " + rangePreRedLED.Value.Minimum.ToString
        lblPreRedLEDMax.Text = "MAX: " + rangePreRedLED.Value.Maximum.ToString
    End Sub


    ''' <summary>
    ''' Checks run from the bottom of the bar up, so each check sees any adjustment the one before
    ''' it made.
    ''' </summary>
    Private Sub rangePreRedLED_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rangePreRedLED.MouseUp
        PreRedLEDCheckLimit()
        PreOrgLEDCheckLimit()
        GrnLEDCheckLimit()
        PostOrgLEDCheckLimit()
        PostRedLEDCheckLimit()
    End Sub

    ''' <summary>
    ''' Resolves an overlap between the pre red range and the next segment up. Depending on the
    ''' case, either pre red is trimmed or moved, or the neighbour is pushed up.
    ''' </summary>
    Private Function PreRedLEDCheckLimit() As Boolean

        Dim rangePreRedLEDTrackbar, rangeAdjacentLEDTrackbar As New DevExpress.XtraEditors.RangeTrackBarControl

        ' A single-LED pre red range above this position yields to its neighbour. At or below it,
        ' the neighbour is moved instead.
        Const MIN_LED As Integer = 20

        rangePreRedLEDTrackbar = rangePreRedLED
        ' The neighbour is pre orange when that is enabled, otherwise green, which always exists.
        If (cbPreOrgLED.Checked) Then
            rangeAdjacentLEDTrackbar = rangePreOrgLED
        Else
            rangeAdjacentLEDTrackbar = rangeGrnLED
        End If


        ' Acts only when pre red is enabled and its top reaches the neighbour's bottom.
        If (rangePreRedLEDTrackbar.Value.Maximum >= rangeAdjacentLEDTrackbar.Value.Minimum) And cbPreRedLED.Checked Then
            ' Pre red has collapsed to a single LED.
            If (rangePreRedLEDTrackbar.Value.Maximum = rangePreRedLEDTrackbar.Value.Minimum) Then
                ' Example: pre red 25 to 25 against green 22 to 30 becomes 21 to 21.
                If (rangePreRedLEDTrackbar.Value.Maximum > MIN_LED) Then
                    If (rangePreRedLEDTrackbar.Value.Maximum = rangePreRedLEDTrackbar.Value.Minimum) Then
                        rangePreRedLEDTrackbar.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(rangeAdjacentLEDTrackbar.Value.Minimum - 1, rangeAdjacentLEDTrackbar.Value.Minimum - 1)
                    Else
                        rangePreRedLEDTrackbar.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(rangePreRedLEDTrackbar.Value.Minimum, rangeAdjacentLEDTrackbar.Value.Minimum - 1)
                    End If
                ElseIf (rangeAdjacentLEDTrackbar.Value.Maximum = rangeAdjacentLEDTrackbar.Value.Minimum) Then
                    ' Both are single LEDs. Example: pre red 10 to 10 against a neighbour at 10 to
                    ' 10 moves the neighbour to 11 to 11.
                    rangeAdjacentLEDTrackbar.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(rangePreRedLEDTrackbar.Value.Maximum + 1, rangePreRedLEDTrackbar.Value.Maximum + 1)
                Else
                    ' The neighbour keeps its maximum unless pre red reaches it. Example: pre red
                    ' 10 to 10 against green 8 to 15 gives green 11 to 15, against 8 to 9 gives 11 to 11.
                    rangeAdjacentLEDTrackbar.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(rangePreRedLEDTrackbar.Value.Maximum + 1, Math.Max(rangePreRedLEDTrackbar.Value.Maximum + 1, rangeAdjacentLEDTrackbar.Value.Maximum))
                End If

            Else
                ' Pre red's top is set just below the neighbour, and its bottom is lowered if
                ' needed. Example: 5 to 12 against green 10 to 20 gives 5 to 9, and 12 to 14 gives
                ' 9 to 9.
                rangePreRedLEDTrackbar.EditValue = New DevExpress.XtraEditors.Repository.TrackBarRange(Math.Min(rangePreRedLEDTrackbar.Value.Minimum, rangeAdjacentLEDTrackbar.Value.Minimum - 1), rangeAdjacentLEDTrackbar.Value.Minimum - 1)
            End If

        End If

    End Function


End Class
