' Keeps five LED colour zones of a bar graph (pre-red, pre-orange, green, post-orange and
' post-red) in step with their range track bars and with coloured ranges on the arc gauge
' ArcScaleComponent9. A checkbox per zone enables or disables its track bar and labels. Editing a
' track bar repaints its arc range and its MIN/MAX labels, and releasing the mouse on a track bar
' runs that zone's limit check. A limit check compares the zone with its enabled neighbours and
' moves either the zone or a neighbour so they no longer overlap, leaving a gap of one step.
' Changes set m_barGraphChanged to 1, and m_LEDBarGraphMinOffset and m_LEDBarGraphMaxOffset widen
' each arc range beyond the track bar values.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository


Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice


#Region "Pre-Red-LED View Ctrl"

    ''' <summary>
    ''' Paints the pre-red arc range red and spans it from the track bar's minimum minus
    ''' m_LEDBarGraphMinOffset to its maximum plus m_LEDBarGraphMaxOffset. BeginUpdate and EndUpdate
    ''' batch the changes into one redraw, and AddRange attaches the shared range object, named "1",
    ''' to the scale.
    ''' </summary>
    Private Sub preRedLEDView_Update()
        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangePreRed.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Red)
            arcScaleRangePreRed.EndValue = rangePreRedLED.Value.Maximum + m_LEDBarGraphMaxOffset
            arcScaleRangePreRed.StartValue = rangePreRedLED.Value.Minimum - m_LEDBarGraphMinOffset
            arcScaleRangePreRed.Name = "1"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangePreRed})
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Hides the pre-red arc range by painting it transparent. The end points come from the arc
    ''' itself, not the track bar. They are narrowed to Byte, which rounds them and throws
    ''' OverflowException outside 0 to 255, and are then written back with the offsets applied
    ''' again.
    ''' </summary>
    Private Sub preRedLEDView_Clear()
        Dim startValue As Byte = arcScaleRangePreRed.StartValue
        Dim endValue As Byte = arcScaleRangePreRed.EndValue

        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangePreRed.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Transparent)
            arcScaleRangePreRed.EndValue = endValue + m_LEDBarGraphMaxOffset
            arcScaleRangePreRed.StartValue = startValue - m_LEDBarGraphMinOffset
            arcScaleRangePreRed.Name = "1"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangePreRed})
            .EndUpdate()
        End With
    End Sub


    ''' <summary>
    ''' The checkbox drives the whole zone. Enabling restores its controls and re-runs the limit
    ''' checks, and disabling parks and hides it. In both cases the bar graph is flagged as changed
    ''' after the work is done.
    ''' </summary>
    Private Sub cbPreRedLED_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreRedLED.CheckedChanged
        If cbPreRedLED.Checked = True Then
            PreRedLED_Enable()
        Else
            PreRedLED_Disable()
        End If
        m_barGraphChanged = 1
    End Sub

    'Pre-Red
    Private Sub PreRedLED_Enable()

        rangePreRedLED.Enabled = True
        lblPreRedLED.Enabled = True
        lblPreRedLEDMin.Enabled = True
        lblPreRedLEDMax.Enabled = True

        ' An adjustment made by one limit check is already in place when the next check in this
        ' sequence reads the track bars.
        PreRedLEDCheckLimit()
        PreOrgLEDCheckLimit()
        GrnLEDCheckLimit()
        PostOrgLEDCheckLimit()
        PostRedLEDCheckLimit()
        ' Clear comes before update, so the arc is repainted red from the track bar values as the
        ' limit checks left them.
        preRedLEDView_Clear()
        preRedLEDView_Update()
    End Sub


    Private Sub PreRedLED_Disable()


        ' Parks the range at the single point 1..1 before disabling. With cbPreRedLED unchecked,
        ' PreOrgLEDCheckLimit and GrnLEDCheckLimit no longer take this bar as a neighbour, so the
        ' parked value cannot push other zones.
        rangePreRedLED.EditValue = New TrackBarRange(1, 1)
        rangePreRedLED.Enabled = False
        lblPreRedLED.Enabled = False
        lblPreRedLEDMin.Enabled = False
        lblPreRedLEDMax.Enabled = False
        preRedLEDView_Clear()
    End Sub
#End Region




#Region "Pre-Org-LED View Ctrl"

    ''' <summary>
    ''' Any value change repaints the pre-orange arc, flags the bar graph and refreshes the MIN/MAX
    ''' labels. This includes changes made in code by the limit checks.
    ''' </summary>
    Private Sub rangePreOrgLED_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangePreOrgLED.EditValueChanged
        preOrgLEDView_Clear()
        preOrgLEDView_Update()
        m_barGraphChanged = 1
        lblPreOrgLEDMin.Text = "MIN: " + rangePreOrgLED.Value.Minimum.ToString
        lblPreOrgLEDMax.Text = "MAX: " + rangePreOrgLED.Value.Maximum.ToString
    End Sub

    ''' <summary>
    ''' Limits are enforced only when the mouse is released, so during a drag the zone may overlap
    ''' its neighbours.
    ''' </summary>
    Private Sub rangePreOrgLED_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rangePreOrgLED.MouseUp
        PreOrgLEDCheckLimit()
    End Sub

    ''' <summary>
    ''' Resolves overlap between pre-orange and its neighbours: pre-red below, only while
    ''' cbPreRedLED is checked, and green above in every case. The locals start as new, unplaced
    ''' track bars whose Left is 0, and a neighbour left as that placeholder is skipped by the Left
    ''' &lt;&gt; 0 test. Both blocks act only while cbPreOrgLED is checked, and the second block
    ''' reads values the first may have changed.
    ''' </summary>
    Private Function PreOrgLEDCheckLimit() As Boolean
        Dim setValue As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim preRedTarget As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim grnTarget As New DevExpress.XtraEditors.RangeTrackBarControl
        setValue = rangePreOrgLED
        If cbPreRedLED.Checked = True Then preRedTarget = rangePreRedLED
        grnTarget = rangeGrnLED

        ' Lower overlap. A single-point pre-orange above 18 pushes pre-red down instead of moving
        ' itself. Otherwise pre-orange is raised to start one above pre-red. Example: pre-red
        ' 5..10 with pre-orange 8..15 gives pre-orange 11..15, and pre-orange 8..8 gives 11..11.
        ' With pre-orange 25..25 and pre-red 20..30, pre-red becomes 20..24.
        If setValue.Value.Minimum <= preRedTarget.Value.Maximum And preRedTarget.Left <> 0 And cbPreOrgLED.Checked = True Then
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If setValue.Value.Maximum > 18 Then
                    If preRedTarget.Value.Maximum = preRedTarget.Value.Minimum Then
                        preRedTarget.EditValue = New TrackBarRange(setValue.Value.Maximum - 1, setValue.Value.Maximum - 1)
                    Else
                        preRedTarget.EditValue = New TrackBarRange(Math.Min(preRedTarget.Value.Minimum, setValue.Value.Minimum - 1), setValue.Value.Minimum - 1)
                    End If
                Else
                    If setValue.Value.Maximum = setValue.Value.Minimum Then
                        setValue.EditValue = New TrackBarRange(preRedTarget.Value.Maximum + 1, preRedTarget.Value.Maximum + 1)
                    Else
                        setValue.EditValue = New TrackBarRange(preRedTarget.Value.Maximum + 1, setValue.Value.Maximum)
                    End If
                End If
            Else
                ' Keeps pre-orange's maximum but never lets it fall below its new minimum.
                setValue.EditValue = New TrackBarRange(preRedTarget.Value.Maximum + 1, Math.Max(preRedTarget.Value.Maximum + 1, setValue.Value.Maximum))
            End If
        End If

        ' Upper overlap with green. A single point above 20 drops pre-orange to one below green's
        ' minimum, and a single point at or below 20 pushes green up. A wider pre-orange is
        ' trimmed to end one below green, so 11..15 against green 14..30 becomes 11..13.
        If setValue.Value.Maximum >= grnTarget.Value.Minimum And cbPreOrgLED.Checked = True Then
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If setValue.Value.Maximum > 20 Then
                    If setValue.Value.Maximum = setValue.Value.Minimum Then
                        setValue.EditValue = New TrackBarRange(grnTarget.Value.Minimum - 1, grnTarget.Value.Minimum - 1)
                    Else
                        setValue.EditValue = New TrackBarRange(setValue.Value.Minimum, grnTarget.Value.Minimum - 1)
                    End If
                Else
                    ' Green moves to one past the point and keeps its own maximum when that is
                    ' higher. For example, pre-orange 16..16 against green 14..30 makes green
                    ' 17..30, and green's EditValueChanged handler then repaints it.
                    If grnTarget.Value.Maximum = grnTarget.Value.Minimum Then
                        grnTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, setValue.Value.Maximum + 1)
                    Else
                        grnTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, Math.Max(setValue.Value.Maximum + 1, grnTarget.Value.Maximum))
                    End If
                End If
            Else
                setValue.EditValue = New TrackBarRange(Math.Min(setValue.Value.Minimum, grnTarget.Value.Minimum - 1), grnTarget.Value.Minimum - 1)
            End If
        End If

    End Function

    ''' <summary>
    ''' Works like the pre-red view update, but paints orange and uses the range name "2".
    ''' </summary>
    Private Sub preOrgLEDView_Update()
        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangePreOrg.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Orange)
            arcScaleRangePreOrg.EndValue = rangePreOrgLED.Value.Maximum + m_LEDBarGraphMaxOffset
            arcScaleRangePreOrg.StartValue = rangePreOrgLED.Value.Minimum - m_LEDBarGraphMinOffset
            arcScaleRangePreOrg.Name = "2"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangePreOrg})
            .EndUpdate()
        End With
    End Sub


    ''' <summary>
    ''' Works like the pre-red clear, with the same Byte narrowing of the arc's current end points.
    ''' </summary>
    Private Sub preOrgLEDView_Clear()
        Dim startValue As Byte = arcScaleRangePreOrg.StartValue
        Dim endValue As Byte = arcScaleRangePreOrg.EndValue

        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangePreOrg.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Transparent)

            arcScaleRangePreOrg.EndValue = endValue + m_LEDBarGraphMaxOffset
            arcScaleRangePreOrg.StartValue = startValue - m_LEDBarGraphMinOffset
            arcScaleRangePreOrg.Name = "2"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangePreOrg})
            .EndUpdate()
        End With
    End Sub


    Private Sub cbPreOrgLED_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreOrgLED.CheckedChanged
        If cbPreOrgLED.Checked = True Then
            PreOrgLED_Enable()
        Else
            PreOrgLED_Disable()
        End If
        m_barGraphChanged = 1
    End Sub

    'preOrg LED 
    Private Sub PreOrgLED_Enable()

        rangePreOrgLED.Enabled = True
        lblPreOrgLED.Enabled = True
        lblPreOrgLEDMin.Enabled = True
        lblPreOrgLEDMax.Enabled = True

        ' Pre-orange is checked first, against the bars as they stand. The zones above it follow,
        ' and pre-red comes last.
        PreOrgLEDCheckLimit()
        GrnLEDCheckLimit()
        PostOrgLEDCheckLimit()
        PostRedLEDCheckLimit()
        PreRedLEDCheckLimit()
        preOrgLEDView_Clear()
        preOrgLEDView_Update()

    End Sub
    Private Sub PreOrgLED_Disable()

        ' Parks pre-orange at 2..2. Once cbPreOrgLED is off, GrnLEDCheckLimit falls back to
        ' pre-red as green's lower neighbour.
        rangePreOrgLED.EditValue = New TrackBarRange(2, 2)
        rangePreOrgLED.Enabled = False
        lblPreOrgLED.Enabled = False
        lblPreOrgLEDMin.Enabled = False
        lblPreOrgLEDMax.Enabled = False

        preOrgLEDView_Clear()
    End Sub

#End Region


#Region "Grn-LED View Ctrl"

    ''' <summary>
    ''' Works like the pre-orange change handler: repaint, flag and label refresh, here for green.
    ''' </summary>
    Private Sub rangeGrnLED_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangeGrnLED.EditValueChanged
        GrnLEDView_Clear()
        GrnLEDView_Update()
        m_barGraphChanged = 1
        lblGrnLEDMin.Text = "MIN: " + rangeGrnLED.Value.Minimum.ToString
        lblGrnLEDMax.Text = "MAX: " + rangeGrnLED.Value.Maximum.ToString
    End Sub

    ''' <summary>
    ''' As with pre-orange, green's limits are applied only after the mouse is released.
    ''' </summary>
    Private Sub rangeGrnLED_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rangeGrnLED.MouseUp
        GrnLEDCheckLimit()
    End Sub


    ''' <summary>
    ''' Resolves overlap for green, which has no checkbox test of its own. The lower neighbour is
    ''' pre-orange if checked, else pre-red if checked. With neither checked, the Left 0 placeholder
    ''' switches off the lower block. There is no threshold here: a single-point green always pushes
    ''' the neighbour away, and a wider green always shrinks itself.
    ''' </summary>
    Private Function GrnLEDCheckLimit() As Boolean
        Dim lowerTarget As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim upperTarget As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim setValue As New DevExpress.XtraEditors.RangeTrackBarControl
        setValue = rangeGrnLED
        If cbPreOrgLED.Checked = True Then
            lowerTarget = rangePreOrgLED
        ElseIf cbPreRedLED.Checked = True Then
            lowerTarget = rangePreRedLED
        End If

        ' Green's upper neighbour is post-orange if it is checked, else post-red if that is
        ' checked.
        If cbPostOrgLED.Checked = True Then
            upperTarget = rangePostOrgLED
        ElseIf cbPostRedLED.Checked = True Then
            upperTarget = rangePostRedLED
        End If

        ' Example: pre-orange 11..13 and green 12..30 makes green 13..30. A single-point green at
        ' 12 instead moves pre-orange to 11..11, the smaller of 11 and 11, ending at 11.
        If setValue.Value.Minimum <= lowerTarget.Value.Maximum And lowerTarget.Left <> 0 Then
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If lowerTarget.Value.Maximum = lowerTarget.Value.Minimum Then
                    lowerTarget.EditValue = New TrackBarRange(setValue.Value.Maximum - 1, setValue.Value.Maximum - 1)
                Else
                    lowerTarget.EditValue = New TrackBarRange(Math.Min(lowerTarget.Value.Minimum, setValue.Value.Minimum - 1), setValue.Value.Minimum - 1)
                End If
            Else
                setValue.EditValue = New TrackBarRange(lowerTarget.Value.Maximum + 1, Math.Max(lowerTarget.Value.Maximum + 1, setValue.Value.Maximum))
            End If
        End If

        ' Example: green 20..40 against post-orange 35..50 trims green to 20..34. A single-point
        ' green at 36 moves post-orange to 37..50.
        If setValue.Value.Maximum >= upperTarget.Value.Minimum And upperTarget.Left <> 0 Then
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If upperTarget.Value.Maximum = upperTarget.Value.Minimum Then
                    upperTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, setValue.Value.Maximum + 1)
                Else
                    upperTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, Math.Max(setValue.Value.Maximum + 1, upperTarget.Value.Maximum))
                End If
            Else
                setValue.EditValue = New TrackBarRange(Math.Min(setValue.Value.Minimum, upperTarget.Value.Minimum - 1), upperTarget.Value.Minimum - 1)
            End If
        End If

    End Function

    ''' <summary>
    ''' Paints green under the range name "3", using the same offsets as the other zones.
    ''' </summary>
    Private Sub GrnLEDView_Update()
        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangeGrn.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Green)
            arcScaleRangeGrn.EndValue = rangeGrnLED.Value.Maximum + m_LEDBarGraphMaxOffset
            arcScaleRangeGrn.StartValue = rangeGrnLED.Value.Minimum - m_LEDBarGraphMinOffset
            arcScaleRangeGrn.Name = "3"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangeGrn})
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Works like the other clears: transparent paint, with the arc's current end points narrowed
    ''' to Byte.
    ''' </summary>
    Private Sub GrnLEDView_Clear()

        Dim startValue As Byte = arcScaleRangeGrn.StartValue
        Dim endValue As Byte = arcScaleRangeGrn.EndValue

        With ArcScaleComponent9
            .BeginUpdate()
            arcScaleRangeGrn.AppearanceRange.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject(Color.Transparent)
            arcScaleRangeGrn.EndValue = endValue + m_LEDBarGraphMaxOffset
            arcScaleRangeGrn.StartValue = startValue - m_LEDBarGraphMinOffset
            arcScaleRangeGrn.Name = "3"
            .Ranges.AddRange(New DevExpress.XtraGauges.Core.Model.IRange() {arcScaleRangeGrn})
            .EndUpdate()
        End With
    End Sub

#End Region

#Region "Post-Org-LED View"

    ''' <summary>
    ''' Works like the pre-orange change handler, for post-orange.
    ''' </summary>
    Private Sub rangePostOrgLED_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangePostOrgLED.EditValueChanged
        PostOrgLEDView_Clear()
        PostOrgLEDView_Update()
        m_barGraphChanged = 1

        lblPostOrgLEDMin.Text = "MIN: " + rangePostOrgLED.Value.Minimum.ToString
        lblPostOrgLEDMax.Text = "MAX: " + rangePostOrgLED.Value.Maximum.ToString
    End Sub

    ''' <summary>
    ''' Post-orange limits are likewise applied only on mouse release.
    ''' </summary>
    Private Sub rangePostOrgLED_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rangePostOrgLED.MouseUp
        PostOrgLEDCheckLimit()
    End Sub

    ''' <summary>
    ''' Resolves overlap for post-orange. Green below is a neighbour in every case, and post-red
    ''' above only while cbPostRedLED is checked. Both blocks act only while cbPostOrgLED is
    ''' checked. The lower block has no Left test because green is always assigned. A single point
    ''' above 20 moves the neighbour in the lower case but moves post-orange itself in the upper
    ''' case.
    ''' </summary>
    Private Function PostOrgLEDCheckLimit() As Boolean
        Dim grnTarget As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim setValue As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim postRedTarget As New DevExpress.XtraEditors.RangeTrackBarControl

        grnTarget = rangeGrnLED
        setValue = rangePostOrgLED
        If cbPostRedLED.Checked = True Then postRedTarget = rangePostRedLED

        ' Example: green 20..34 with a single-point post-orange at 30 shrinks green to 20..29,
        ' while a post-orange of 30..45 is raised to 35..45.
        If setValue.Value.Minimum <= grnTarget.Value.Maximum And cbPostOrgLED.Checked = True Then
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If setValue.Value.Maximum > 20 Then
                    If grnTarget.Value.Maximum = grnTarget.Value.Minimum Then
                        grnTarget.EditValue = New TrackBarRange(setValue.Value.Maximum - 1, setValue.Value.Maximum - 1)
                    Else
                        grnTarget.EditValue = New TrackBarRange(Math.Min(grnTarget.Value.Minimum, setValue.Value.Minimum - 1), setValue.Value.Minimum - 1)
                    End If
                Else
                    If setValue.Value.Maximum = setValue.Value.Minimum Then
                        setValue.EditValue = New TrackBarRange(grnTarget.Value.Maximum + 1, grnTarget.Value.Maximum + 1)
                    Else
                        setValue.EditValue = New TrackBarRange(grnTarget.Value.Maximum + 1, setValue.Value.Maximum)
                    End If
                End If
            Else
                setValue.EditValue = New TrackBarRange(grnTarget.Value.Maximum + 1, Math.Max(grnTarget.Value.Maximum + 1, setValue.Value.Maximum))
            End If
        End If

        ' Post-red counts only while its checkbox is on. Otherwise postRedTarget is the placeholder
        ' at Left 0.
        If setValue.Value.Maximum >= postRedTarget.Value.Minimum And postRedTarget.Left <> 0 And cbPostOrgLED.Checked = True Then
            ' A single point at or below 20 pushes post-red up past it. A wider post-orange is
            ' trimmed to end one below post-red, so 35..45 against post-red 40..60 becomes 35..39.
            If setValue.Value.Maximum = setValue.Value.Minimum Then
                If setValue.Value.Maximum > 20 Then
                    If setValue.Value.Maximum = setValue.Value.Minimum Then
                        setValue.EditValue = New TrackBarRange(postRedTarget.Value.Minimum - 1, postRedTarget.Value.Minimum - 1)
                    Else
                        setValue.EditValue = New TrackBarRange(setValue.Value.Minimum, postRedTarget.Value.Minimum - 1)
                    End If
                Else
                    If postRedTarget.Value.Maximum = postRedTarget.Value.Minimum Then
                        postRedTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, setValue.Value.Maximum + 1)
                    Else
                        postRedTarget.EditValue = New TrackBarRange(setValue.Value.Maximum + 1, Math.Max(setValue.Value.Maximum + 1, postRedTarget.Value.Maximum))
                    End If
                End If
            Else
                setValue.EditValue = New TrackBarRange(Math.Min(setValue.Value.Minimum, postRedTarget.Value.Minimum - 1), postRedTarget.Value.Minimum - 1)

            End If
        End If

    End Function

#End Region

End Class
