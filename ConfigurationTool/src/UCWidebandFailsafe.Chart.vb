' Lets the user edit a wideband failsafe device's settings and its upper and lower AFR or Lambda
' limit curves on a TeeChart plot, then writes them back into the device's configuration data.
' PiUpdateTChartLimitLines loads the two limit lines from the configuration, and
' PiSetDeviceConfigurationValues copies the edited lines and the other form controls back.
' Mouse-down picks the nearest limit point, mouse-move turns pixel motion into clamped axis values
' through LimitNewYPosition, and the keyboard handlers step the same selection. All of these share
' the selection state in m_eCurrentDragPointSeries and m_PointIndex, which the AfterDraw handler
' reads to draw a ring around the chosen point.
Imports System.Windows.Forms
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports System.Runtime.InteropServices

Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

    ''' <summary>
    ''' Reads the form controls and the two limit lines into DeviceConfigurationData and then
    ''' recomputes the limit slopes from the values just written. If there is no device object,
    ''' nothing is written.
    ''' </summary>
    Private Sub PiSetDeviceConfigurationValues()
        If m_WidebandFailsafe Is Nothing Then Exit Sub

        ' Guard time
        m_WidebandFailsafe.DeviceConfigurationData.GuardTime = nudGuardTime.Value
        ' AlarmResetTime
        If chkDisableReset.Checked Then
            m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime = CWidebandFailsafe.ALARMRESETDISABLEVALUE
        Else
            m_WidebandFailsafe.DeviceConfigurationData.AlarmResetTime = nudAlarmResetTime.Value
        End If

        ' LSInvert
        If cboLSAlarmOn.SelectedIndex = 0 Then
            m_WidebandFailsafe.DeviceConfigurationData.LSInvert = 1
        ElseIf cboLSAlarmOn.SelectedIndex = 1 Then
            m_WidebandFailsafe.DeviceConfigurationData.LSInvert = 0
        End If

        ' PulsesPerRev
        If cboPulsesPerRev.SelectedIndex > 0 And cboPulsesPerRev.SelectedIndex <= 16 Then
            m_WidebandFailsafe.DeviceConfigurationData.RPMPulsesPerRev = cboPulsesPerRev.SelectedIndex
        ElseIf cboPulsesPerRev.SelectedIndex = 0 Then
            m_WidebandFailsafe.DeviceConfigurationData.RPMPulsesPerRev = 127
        End If

        ' Pressure Mode
        If m_PressureMode = ePressureMode.inHgPSIg Then
            m_WidebandFailsafe.DeviceConfigurationData.PressureMode = 0
        ElseIf m_PressureMode = ePressureMode.Bar Then
            m_WidebandFailsafe.DeviceConfigurationData.PressureMode = 1
        ElseIf m_PressureMode = ePressureMode.VACinHg Then
            m_WidebandFailsafe.DeviceConfigurationData.PressureMode = 2
        ElseIf m_PressureMode = ePressureMode.VACbar Then
            m_WidebandFailsafe.DeviceConfigurationData.PressureMode = 3
        End If

        ' AFR or Lambda Mode
        If m_AFRMode = eAFRMode.AFR Then
            m_WidebandFailsafe.DeviceConfigurationData.AFRMode = 0
        ElseIf m_AFRMode = eAFRMode.Lambda Then
            m_WidebandFailsafe.DeviceConfigurationData.AFRMode = 1
        End If
        Dim index As Int32
        ' The loop count comes from the lower line only. The upper line and both configuration
        ' arrays must therefore hold at least that many points, and they are matched point for
        ' point by index.
        For index = 0 To TCLowerLimitLine.YValues.Count - 1
            m_WidebandFailsafe.DeviceConfigurationData.LowerLimit(index) = TCLowerLimitLine.YValues(index)
            m_WidebandFailsafe.DeviceConfigurationData.UpperLimit(index) = TCUpperLimitLine.YValues(index)
        Next
        ' Runs after the limit arrays are filled so that the slopes come from the edited limits
        ' and not from the old ones.
        PiComputeLimitSlopes()
    End Sub

    Private Sub nudGuardTime_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudGuardTime.KeyPress
        ' Marking every key press as handled blocks typed input, so the value changes only through
        ' the spin buttons or the arrow keys.
        e.Handled = True
    End Sub

    Private Sub nudGuardTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudGuardTime.ValueChanged
        ' This function is used to hide the caret after the mouse is used in the numeric up/down
        HideCaret(nudGuardTime.Controls(1).Handle.ToInt32)
    End Sub

    Private Sub nudAlarmResetTime_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudAlarmResetTime.KeyPress
        ' Blocks typed input, as nudGuardTime_KeyPress does, so the reset time is changed only by
        ' spinning.
        e.Handled = True
    End Sub

    Private Sub nudAlarmResetTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudAlarmResetTime.ValueChanged
        ' This function is used to hide the caret after the mouse is used in the numeric up/down
        HideCaret(nudAlarmResetTime.Controls(1).Handle.ToInt32)
    End Sub

    ''' <summary>
    ''' Sets up the marks tip and turns off the built-in drag-point tools, so limit points move only
    ''' through the mouse and key handlers below.
    ''' </summary>
    Private Sub PiSetupTeeChart()

        ' No docking: PiHandleResize sizes the chart and sets the panels beside and below it.
        Me.TCMarkTips.MouseDelay = 150
        ' The XY style makes the tip text "x y", which TCMarkTips_GetText splits on the space.
        Me.TCMarkTips.Style = MarksStyles.XY
        TCDragPointUpper.Active = False
        TCDragPointLower.Active = False

    End Sub

    ''' <summary>
    ''' Adds the newest m_MAXCHARTPOINTS points of the log. Both bar modes plot
    ''' Pressure_BAR, and both inHg modes plot Pressure_PSIgInHg.
    ''' </summary>
    Private Sub TCAddLoggedPoints(ByRef Data As CDataLog)
        ' Each branch adds one point taken from index m_MAXCHARTPOINTS of the chosen pressure
        ' array and of the AFR or Lambda array. If the pressure or AFR mode matches no branch,
        ' nothing is added.
        If m_PressureMode = ePressureMode.Bar Or m_PressureMode = ePressureMode.VACbar Then

            If m_AFRMode = eAFRMode.AFR Then
                TCAFRPoints.Add(Data.Pressure_BAR(m_MAXCHARTPOINTS), Data.AFR(m_MAXCHARTPOINTS))
            ElseIf m_AFRMode = eAFRMode.Lambda Then
                TCAFRPoints.Add(Data.Pressure_BAR(m_MAXCHARTPOINTS), Data.Lambda(m_MAXCHARTPOINTS))
            End If

        ElseIf m_PressureMode = ePressureMode.inHgPSIg Or m_PressureMode = ePressureMode.VACinHg Then

            If m_AFRMode = eAFRMode.AFR Then
                TCAFRPoints.Add(Data.Pressure_PSIgInHg(m_MAXCHARTPOINTS), Data.AFR(m_MAXCHARTPOINTS))
            ElseIf m_AFRMode = eAFRMode.Lambda Then
                TCAFRPoints.Add(Data.Pressure_PSIgInHg(m_MAXCHARTPOINTS), Data.Lambda(m_MAXCHARTPOINTS))
            End If

        End If

    End Sub

#Region " TChart Drag Points Functions "

    Private Sub TChart1_AfterDraw(ByVal sender As System.Object, ByVal g As Steema.TeeChart.Drawing.Graphics3D) Handles TChart1.AfterDraw
        ' Draws the selection ring after each chart paint, so every TChart1.Refresh shows the
        ' current selection.
        PiDrawDragPointReticle(g)
    End Sub

    ''' <summary>
    ''' Draws a white ring, 3 pixels wide, around the selected point of the selected line. The ring
    ''' is drawn for a keyboard selection as well as for a mouse selection.
    ''' </summary>
    Private Sub PiDrawDragPointReticle(ByVal g As Steema.TeeChart.Drawing.Graphics3D)
        Dim renderSeries As Line
        Select Case m_eCurrentDragPointSeries
            Case eCurrentDragPointSeries.Lower
                renderSeries = TCDragPointLower.Series
            Case eCurrentDragPointSeries.Upper
                renderSeries = TCDragPointUpper.Series
            Case eCurrentDragPointSeries.None
                Exit Sub
        End Select
        If m_PointIndex <> -1 Then
            ' CalcXPos and CalcYPos turn the point's values into pixel coordinates.
            Dim CenterPoint As Point = New Point(renderSeries.CalcXPos(m_PointIndex), renderSeries.CalcYPos(m_PointIndex))
            ' The square is padded 8 pixels past the pointer on each side. For example, a
            ' HorizSize of 4 at X=100 gives a left edge of 88 and a width of 24, so the ring stays
            ' centred on the point.
            Dim DragReticle As Rectangle = New Rectangle((CenterPoint.X - (renderSeries.Pointer.HorizSize)) - 8, _
                        (CenterPoint.Y - (renderSeries.Pointer.VertSize)) - 8, _
                        ((renderSeries.Pointer.HorizSize) + 8) * 2, _
                        ((renderSeries.Pointer.VertSize) + 8) * 2)
            g.Brush.Color = Color.Transparent
            g.Pen.Color = Color.White
            g.Pen.Width = 3
            g.Ellipse(DragReticle)
        End If
    End Sub

    Private Sub TChart1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.Resize
        ' Resizing the chart re-lays out the chart and the panels around it.
        PiHandleResize()
    End Sub

    Private Sub TCMarkTips_GetText(ByVal sender As Steema.TeeChart.Tools.MarksTip, ByVal e As Steema.TeeChart.Tools.MarksTipGetTextEventArgs) Handles TCMarkTips.GetText
        Dim textData As String()
        ' The XY tip text is split on spaces. Element 0 is the X (pressure) value and element 1 is
        ' the Y (AFR or Lambda) value, so the text must hold at least two tokens.
        textData = Split(e.Text, " ")
        If m_AFRMode = eAFRMode.AFR Then
            textData(1) = "AFR: " & textData(1)
        ElseIf m_AFRMode = eAFRMode.Lambda Then
            textData(1) = "Lambda: " & textData(1)
        End If
        ' The label depends on the pressure mode: inHgPSIg gets "InHg/PSIg", both bar modes get
        ' "Bar", and VACinHg gets "InHg".
        If m_PressureMode = ePressureMode.inHgPSIg Then

            textData(0) = "Pressure: " & textData(0) & " InHg/PSIg"
        ElseIf m_PressureMode = ePressureMode.Bar Or m_PressureMode = ePressureMode.VACbar Then

            textData(0) = "Pressure: " & textData(0) & " Bar"
        ElseIf m_PressureMode = ePressureMode.VACinHg Then

            textData(0) = "Pressure: " & textData(0) & " InHg"
        End If
        ' The Y value is shown first. For example, "1.2 14.7" in AFR and Bar mode becomes "AFR:
        ' 14.7  Pressure: 1.2 Bar".
        e.Text = textData(1) & "  " & textData(0)
    End Sub

    ''' <summary>
    ''' Clamps a dragged upper point to the top of the axis, then keeps it at least
    ''' localLimitLineDragOffset above the lower line at the same index. The separation check runs
    ''' second, so it wins when the two clash.
    ''' </summary>
    Private Sub TCDragPointUpper_Drag(ByVal sender As Steema.TeeChart.Tools.DragPoint, ByVal index As Int32) Handles TCDragPointUpper.Drag
        Dim upper As Series
        Dim lower As Series
        upper = sender.Series
        lower = TCLowerLimitLine

        Dim newpos = upper.YValues(index)
        If newpos > upper.GetVertAxis.Maximum Then
            upper.YValues(index) = upper.GetVertAxis.Maximum
        End If
        ' The comparison uses the position before any clamping. If the axis cap has just lowered
        ' the point, it is still tested at its unclamped height.
        If newpos <= lower.YValues(index) + Me.localLimitLineDragOffset Then
            upper.YValues(index) = lower.YValues(index) + Me.localLimitLineDragOffset
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the upper handler. The lower point is held at least the offset below the upper line
    ''' and then raised to the axis minimum, so the axis minimum wins when the two clash.
    ''' </summary>
    Private Sub TCDragPointLower_Drag(ByVal sender As Steema.TeeChart.Tools.DragPoint, ByVal index As Int32) Handles TCDragPointLower.Drag
        Dim lower As Series
        Dim upper As Series
        lower = sender.Series
        upper = TCUpperLimitLine

        Dim newpos = lower.YValues(index)
        If newpos >= upper.YValues(index) - Me.localLimitLineDragOffset Then
            lower.YValues(index) = upper.YValues(index) - Me.localLimitLineDragOffset
        End If
        If newpos < lower.GetVertAxis.Minimum Then
            lower.YValues(index) = lower.GetVertAxis.Minimum
        End If
    End Sub

    ''' <summary>
    ''' Finds the pair of neighbouring points whose X values bracket dXValue and returns the index
    ''' of the closer one. On a tie it returns the later index. It returns -1 when dXValue lies
    ''' outside every pair, and it works for both rising and falling X.
    ''' </summary>
    Private Function XValueToIndex(ByVal dXValue As Double, ByVal TCSeries As Series) As Int32

        Dim fPreviousX As Single
        Dim fX As Single
        Dim fDiff1 As Single
        Dim fDiff2 As Single
        Dim Index As Single
        Dim i As Single
        Dim PreviousIndex As Single

        Index = -1
        ' PreviousIndex starts at 0, so the first pass compares point 0 with itself and matches
        ' only an exact hit on X(0). For example, with X = 0, 10, 20 and dXValue 13, the pair 10
        ' and 20 matches, the distances are 3 and 7, and the result is 1.
        For i = 0 To TCSeries.XValues.Count - 1
            fPreviousX = TCSeries.XValues(PreviousIndex)
            fX = TCSeries.XValues(i)
            If (dXValue >= fPreviousX And dXValue <= fX) Or _
                    (dXValue <= fPreviousX And dXValue >= fX) Then
                ' select closest
                fDiff1 = Math.Abs(dXValue - fPreviousX)
                fDiff2 = Math.Abs(fX - dXValue)
                If fDiff1 < fDiff2 Then
                    Index = PreviousIndex
                Else
                    Index = i
                End If

                Exit For
            End If
            PreviousIndex = i
        Next i
        Return Index

    End Function

    ''' <summary>
    ''' A left-button release hides the limit tooltip and restores the cursor. The selection stays
    ''' set, so the ring remains and the arrow keys can keep stepping that point.
    ''' </summary>
    Private Sub tChart1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            m_LimitToolTip.Hide(TChart1)
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Stores the press for MouseMove, finds the nearest point on each limit line by X, and selects
    ''' whichever line is closer in Y at the cursor.
    ''' </summary>
    Private Sub tChart1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            m_eInitialDragLocation = e
            ' Calculate the difference to the Upper Limit line
            Dim dXValue As Single
            Dim fLowerIndex As Single
            Dim fUpperIndex As Single
            dXValue = TCDragPointUpper.Series.XScreenToValue(e.X)

            fUpperIndex = XValueToIndex(dXValue, TCDragPointUpper.Series)

            dXValue = TCDragPointLower.Series.XScreenToValue(e.X)
            fLowerIndex = XValueToIndex(dXValue, TCDragPointLower.Series)
            Dim DiffUpperLine As Double
            Dim DiffLowerLine As Double
            ' A click outside the X range of either line clears the whole selection. The -1 values
            ' also stop PiDragPoints from moving anything.
            If fLowerIndex <> -1 And fUpperIndex <> -1 Then
                DiffUpperLine = Math.Abs(TCDragPointUpper.Series.YValues(fUpperIndex) - TCDragPointUpper.Series.YScreenToValue(e.Y))
                DiffLowerLine = Math.Abs(TCDragPointLower.Series.YValues(fLowerIndex) - TCDragPointLower.Series.YScreenToValue(e.Y))
            Else
                m_eCurrentDragPointSeries = eCurrentDragPointSeries.None
                m_DragPointXValue = -1
                m_DragPointYValue = -1 'used to establish the drop point text
                m_PointIndex = -1

                Cursor = Cursors.Default

                Exit Sub
            End If

            ' m_MAXCLICKDISTANCE is compared with a difference in Y-axis values, not pixels.
            If DiffUpperLine < DiffLowerLine And DiffUpperLine < m_MAXCLICKDISTANCE Then
                m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper
                ' These are pixel positions, and PiDragPoints uses them to place the tooltip next
                ' to the point.
                m_DragPointXValue = TCDragPointUpper.Series.CalcXPos(fUpperIndex)
                m_DragPointYValue = TCDragPointUpper.Series.CalcYPos(fUpperIndex)
                m_PointIndex = fUpperIndex

                Cursor = Cursors.SizeNS
            ElseIf DiffUpperLine >= DiffLowerLine And DiffLowerLine < m_MAXCLICKDISTANCE Then
                m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower
                m_DragPointXValue = TCDragPointLower.Series.CalcXPos(fLowerIndex)
                m_DragPointYValue = TCDragPointLower.Series.CalcYPos(fLowerIndex)
                m_PointIndex = fLowerIndex

                Cursor = Cursors.SizeNS
            Else
                m_eCurrentDragPointSeries = eCurrentDragPointSeries.None
                m_DragPointXValue = -1
                m_DragPointYValue = -1 'used to establish the drop point text
                m_PointIndex = -1

                Cursor = Cursors.Default

            End If
        End If
    End Sub

    Private Sub TChart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        ' Each move passes the Y change since the last event and then stores the new position, so
        ' movement is applied step by step. Screen Y grows downward, so moving the mouse up gives
        ' a positive dY.
        If e.Button = System.Windows.Forms.MouseButtons.Left And Not m_eInitialDragLocation Is Nothing Then
            PiDragPoints(m_eInitialDragLocation.Y - e.Y)
            m_eInitialDragLocation = e
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected point by dY pixels, refreshes the tooltip text and position, and redraws
    ''' the chart even when nothing is selected.
    ''' </summary>
    Private Sub PiDragPoints(ByVal dY As Single)
        If m_PointIndex <> -1 And m_DragPointXValue <> -1 Then
            Dim strLimitDisplayText As String = "0"
            Dim newlimit As Single
            Dim DragLoc As Point

            newlimit = LimitNewYPosition(m_eCurrentDragPointSeries, m_PointIndex, dY)

            If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                m_DragPointXValue = TCDragPointUpper.Series.CalcXPos(m_PointIndex)
                m_DragPointYValue = TCDragPointUpper.Series.CalcYPos(m_PointIndex)

                ' The label text is read before the new value is stored, so it shows the value
                ' from before this move step.
                strLimitDisplayText = TCUpperLimitLine.YValues(m_PointIndex).ToString("N2")
                If m_AFRMode = eAFRMode.AFR Then
                    m_strDragPointText = "Upper AFR Limit: " & strLimitDisplayText
                ElseIf m_AFRMode = eAFRMode.Lambda Then
                    m_strDragPointText = "Upper Lambda Limit: " & strLimitDisplayText
                End If

                TCDragPointUpper.Series(m_PointIndex).Y = newlimit

            ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                m_DragPointXValue = TCDragPointLower.Series.CalcXPos(m_PointIndex)
                m_DragPointYValue = TCDragPointLower.Series.CalcYPos(m_PointIndex)

                strLimitDisplayText = TCLowerLimitLine.YValues(m_PointIndex).ToString("N2")
                If m_AFRMode = eAFRMode.AFR Then
                    m_strDragPointText = "Lower AFR Limit: " & strLimitDisplayText
                ElseIf m_AFRMode = eAFRMode.Lambda Then
                    m_strDragPointText = "Lower Lambda Limit: " & strLimitDisplayText
                End If

                TCDragPointLower.Series(m_PointIndex).Y = newlimit
            End If

            DragLoc = New Point(CInt(m_DragPointXValue), CInt(m_DragPointYValue))

            ' The tooltip appears at the point's pixel position from just before the move.
            m_LimitToolTip.Show(m_strDragPointText, TChart1, DragLoc)
        End If

        TChart1.Refresh()
    End Sub

    ''' <summary>
    ''' Turns a pixel change into an axis change and returns the clamped new Y value for the point.
    ''' Clamping follows the same rules as the two Drag handlers.
    ''' </summary>
    Private Function LimitNewYPosition(ByVal eSeries As eCurrentDragPointSeries, ByVal index As Int32, ByVal dY As Single) As Single

        Dim fScale As Single
        ' This is axis units per pixel. For example, an axis from 10 to 20 on a chart 400 pixels
        ' high gives 0.025, so dragging 8 pixels up adds 0.2.
        fScale = (TChart1.Axes.Left.Maximum - TChart1.Axes.Left.Minimum) / TChart1.Height
        Dim newPos As Double
        If eSeries = eCurrentDragPointSeries.Upper Then
            Dim upper As Line
            Dim lower As Line
            upper = Me.TCUpperLimitLine
            lower = Me.TCLowerLimitLine

            newPos = upper.YValues(index) + (dY * fScale)
            If newPos > upper.GetVertAxis.Maximum Then
                newPos = upper.GetVertAxis.Maximum
            End If
            ' The separation check comes after the axis-maximum check, so keeping the gap to the
            ' lower line takes priority.
            If newPos <= lower.YValues(index) + Me.localLimitLineDragOffset Then
                newPos = lower.YValues(index) + Me.localLimitLineDragOffset
            End If
        Else
            Dim lower As Line
            Dim upper As Line
            lower = Me.TCLowerLimitLine
            upper = Me.TCUpperLimitLine

            newPos = lower.YValues(index) + (dY * fScale)
            If newPos >= upper.YValues(index) - Me.localLimitLineDragOffset Then
                newPos = upper.YValues(index) - Me.localLimitLineDragOffset
            End If
            ' The axis-minimum check comes after the separation check, so the lower line never
            ' goes below the axis, even if that brings it closer to the upper line.
            If newPos < lower.GetVertAxis.Minimum Then
                newPos = lower.GetVertAxis.Minimum
            End If
        End If

        Return newPos

    End Function

    ''' <summary>
    ''' Tab swaps between the two lines. From no selection it picks the upper line, focuses the
    ''' chart and starts at point 0. Arrow keys move or step the selected point. These keys all
    ''' return True, so they never move focus; any other key gets the usual dialog key handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Tab
                If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                    m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper

                ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                    m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower

                Else
                    m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper
                    TChart1.Focus()
                End If
                If m_PointIndex = -1 Then m_PointIndex = 0
                Return True

            Case Keys.Left
                PiShiftSelectedPoint(-1)
                Return True

            Case Keys.Right
                PiShiftSelectedPoint(1)
                Return True

            Case Keys.Down
                ' The step size is chosen by the AFRMode stored in the configuration data, not by
                ' m_AFRMode, so m_WidebandFailsafe must exist. With no line selected, the key is
                ' still consumed but nothing moves.
                If m_WidebandFailsafe.DeviceConfigurationData.AFRMode = 0 Then

                    If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                        PiIncrementLowerLine(m_PointIndex, -m_MANUALLIMITADJUSTMENT_AFR)

                    ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                        PiIncrementUpperLine(m_PointIndex, -m_MANUALLIMITADJUSTMENT_AFR)
                    End If

                Else
                    If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                        PiIncrementLowerLine(m_PointIndex, -m_MANUALLIMITADJUSTMENT_LAMBDA)

                    ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                        PiIncrementUpperLine(m_PointIndex, -m_MANUALLIMITADJUSTMENT_LAMBDA)
                    End If

                End If

                Return True

            Case Keys.Up
                If m_WidebandFailsafe.DeviceConfigurationData.AFRMode = 0 Then

                    If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                        PiIncrementLowerLine(m_PointIndex, m_MANUALLIMITADJUSTMENT_AFR)

                    ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                        PiIncrementUpperLine(m_PointIndex, m_MANUALLIMITADJUSTMENT_AFR)
                    End If

                Else
                    If m_eCurrentDragPointSeries = eCurrentDragPointSeries.Lower Then
                        PiIncrementLowerLine(m_PointIndex, m_MANUALLIMITADJUSTMENT_LAMBDA)

                    ElseIf m_eCurrentDragPointSeries = eCurrentDragPointSeries.Upper Then
                        PiIncrementUpperLine(m_PointIndex, m_MANUALLIMITADJUSTMENT_LAMBDA)
                    End If

                End If

                Return True
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Adds increment to one point of the lower line. It snaps to the axis minimum, or to the upper
    ''' value minus the offset, instead of crossing either one. For example, with an upper value of
    ''' 12.5, an offset of 0.3 and a lower value of 12.1, a step of +0.2 snaps the point to 12.2.
    ''' </summary>
    Private Sub PiIncrementLowerLine(ByVal index As Int32, ByVal increment As Single)
        Dim newvalue = TCLowerLimitLine.YValues(index)
        If newvalue + increment < TCLowerLimitLine.GetVertAxis.Minimum Then
            TCLowerLimitLine.YValues(index) = TCLowerLimitLine.GetVertAxis.Minimum
            Exit Sub
        ElseIf newvalue + increment > TCUpperLimitLine.YValues(index) - Me.localLimitLineDragOffset Then
            TCLowerLimitLine.YValues(index) = TCUpperLimitLine.YValues(index) - Me.localLimitLineDragOffset
            Exit Sub
        End If
        TCLowerLimitLine.YValues(index) += increment
    End Sub

    ''' <summary>
    ''' Stepping past the axis maximum raises the axis by the same step, capped at
    ''' m_MAXDISPLAYEDAFR or m_MAXDISPLAYEDLAMBDA. Past the cap the key is ignored. For example, a point at 17.95 with
    ''' the axis at 18.0 and a step of 0.1 moves the axis to 18.1 and the point to 18.05.
    ''' </summary>
    Private Sub PiIncrementUpperLine(ByVal index As Int32, ByVal increment As Single)
        Dim newvalue = TCUpperLimitLine.YValues(index)
        If newvalue + increment > TCUpperLimitLine.GetVertAxis.Maximum Then
            If m_AFRMode = eAFRMode.AFR Then
                ' Raising the axis maximum and the point together keeps the point visible on the
                ' chart. In this branch the distance to the lower line is not checked.
                If TChart1.Axes.Left.Maximum + increment <= m_MAXDISPLAYEDAFR Then
                    TChart1.Axes.Left.Maximum = TChart1.Axes.Left.Maximum + increment
                    TCUpperLimitLine.YValues(index) += increment
                Else
                    Exit Sub
                End If
            ElseIf m_AFRMode = eAFRMode.Lambda Then
                If TChart1.Axes.Left.Maximum + increment <= m_MAXDISPLAYEDLAMBDA Then
                    TChart1.Axes.Left.Maximum = TChart1.Axes.Left.Maximum + increment
                    TCUpperLimitLine.YValues(index) += increment
                Else
                    Exit Sub
                End If
            End If
            Exit Sub

        ElseIf newvalue + increment < TCLowerLimitLine.YValues(index) + Me.localLimitLineDragOffset Then
            TCUpperLimitLine.YValues(index) = TCLowerLimitLine.YValues(index) + Me.localLimitLineDragOffset
            Exit Sub
        End If
        TCUpperLimitLine.YValues(index) += increment
    End Sub

    ''' <summary>
    ''' Moves the selection left or right by Offset while keeping it within the bounds of
    ''' m_UpperAFROffsets. A step outside those bounds is ignored, but a step from -1 to 0 is
    ''' allowed.
    ''' </summary>
    Private Sub PiShiftSelectedPoint(ByVal Offset As Int32)
        If ((m_PointIndex + Offset) >= m_UpperAFROffsets.GetLowerBound(0)) _
                And ((m_PointIndex + Offset) <= m_UpperAFROffsets.GetUpperBound(0)) Then
            m_PointIndex += Offset
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both limit lines from scratch. localBreakPoints supplies the shared X values, and
    ''' the configuration arrays supply the Y values. This is the reverse of the copy-back in
    ''' PiSetDeviceConfigurationValues.
    ''' </summary>
    Private Sub PiUpdateTChartLimitLines()

        ' Clearing first stops the old points from staying on the lines and shifting the indexes
        ' that the drag and key handlers use.
        TCUpperLimitLine.Clear()
        TCLowerLimitLine.Clear()
        With m_WidebandFailsafe
            TCUpperLimitLine.Add(Me.localBreakPoints, .DeviceConfigurationData.UpperLimit)
            TCLowerLimitLine.Add(Me.localBreakPoints, .DeviceConfigurationData.LowerLimit)
        End With

    End Sub


#End Region

End Class
