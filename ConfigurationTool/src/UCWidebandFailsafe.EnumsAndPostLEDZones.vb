' Manages the post-orange and post-red LED zones of the wideband failsafe bar graph, along with
' shared enums, a progress-bar text painter and a point comparer. Each zone checkbox enables or
' disables its range track bar. Enabling a zone runs every zone's limit check, starting with its
' own, then hides and redraws its arc-scale range on ArcScaleComponent9. Redrawing widens each
' track bar span by m_LEDBarGraphMinOffset and m_LEDBarGraphMaxOffset, and every zone change sets
' m_barGraphChanged to 1.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Resources
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Localization
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Base
Imports DevExpress.XtraGauges.Win.Gauges.State
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Imports DevExpress.XtraGauges.Win.Gauges.Linear
Imports DevExpress.XtraGauges.Win.Gauges.Digital
Imports Microsoft.VisualBasic
Imports ConfigurationTool.ExtensionMethods

#End Region ' Imports

Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

#Region " Fields "

    ''' <summary>
    ''' None is -1, so the real modes number from 0: inHgPSIg is 0, Bar 1, VACinHg 2 and VACbar 3.
    ''' </summary>
    Private Enum ePressureMode
        None = -1
        inHgPSIg
        Bar
        VACinHg
        VACbar
    End Enum

    Private Enum eAFRMode
        None = -1
        AFR
        Lambda
    End Enum

    ''' <summary>
    ''' The LSInvert values: 1 turns the ground output off when the alarm is triggered.
    ''' </summary>
    Private Enum ePolarity
        OutputWhenStatusIsHigh = 0
        OutputWhenStatusIsLow = 1
    End Enum

    Private Enum eCurrentDragPointSeries
        None
        Upper
        Lower
    End Enum

    ''' <summary>
    ''' Left places the text 5 pixels from the bar's left edge and Centered centres it horizontally;
    ''' SetProgressBarText always centres it vertically.
    ''' </summary>
    Public Enum ProgressBarTextLocation
        Left
        Centered
    End Enum

#End Region ' Fields

#Region "Post-Org and Post-Red-LED View"

    ''' <summary>
    ''' Paints the post-orange range orange over the track bar span, extended down by the min offset
    ''' and up by the max offset, so a span of 16..20 runs from 16 minus one offset to 20 plus the
    ''' other. BeginUpdate and EndUpdate batch the changes into one redraw.
    ''' </summary>
    Private Sub PostOrgLEDView_Update()

        Me.ArcScaleComponent9.BeginUpdate()

        Me.arcScaleRangePostOrg.AppearanceRange.ContentBrush = New SolidBrushObject(Color.Orange)
        Me.arcScaleRangePostOrg.EndValue = Me.rangePostOrgLED.Value.Maximum + m_LEDBarGraphMaxOffset
        Me.arcScaleRangePostOrg.StartValue = Me.rangePostOrgLED.Value.Minimum - m_LEDBarGraphMinOffset
        Me.arcScaleRangePostOrg.Name = "4"
        Me.ArcScaleComponent9.Ranges.AddRange(New IRange() {Me.arcScaleRangePostOrg})

        Me.ArcScaleComponent9.EndUpdate()

    End Sub

    ''' <summary>
    ''' Hides the post-orange range with a transparent brush before PostOrgLEDView_Update repaints
    ''' it. The current start and end go through Byte locals, so fractional values are rounded and
    ''' values outside 0..255 throw an OverflowException.
    ''' </summary>
    Private Sub PostOrgLEDView_Clear()
        Dim startValue As Byte = arcScaleRangePostOrg.StartValue
        Dim endValue As Byte = arcScaleRangePostOrg.EndValue

        Me.ArcScaleComponent9.BeginUpdate()
        Me.arcScaleRangePostOrg.AppearanceRange.ContentBrush = New SolidBrushObject(Color.Transparent)
        Me.arcScaleRangePostOrg.EndValue = endValue + m_LEDBarGraphMaxOffset
        Me.arcScaleRangePostOrg.StartValue = startValue - m_LEDBarGraphMinOffset
        Me.arcScaleRangePostOrg.Name = "4"
        Me.ArcScaleComponent9.Ranges.AddRange(New IRange() {arcScaleRangePostOrg})
        Me.ArcScaleComponent9.EndUpdate()

    End Sub

    Private Sub cbPostOrgLED_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPostOrgLED.CheckedChanged

        If cbPostOrgLED.Checked = True Then
            PostOrgLED_Enable()
        Else
            PostOrgLED_Disable()
        End If

        m_barGraphChanged = 1

    End Sub

    ''' <summary>
    ''' Enables the track bar and labels, runs all five limit checks starting with this zone so its
    ''' neighbours are pushed into order, then clears and redraws the arc range with the adjusted
    ''' span.
    ''' </summary>
    Private Sub PostOrgLED_Enable()
        rangePostOrgLED.Enabled = True
        Me.lblPostOrgLED.Enabled = True
        Me.lblPostOrgLEDMin.Enabled = True
        Me.lblPostOrgLEDMax.Enabled = True
        Me.PostOrgLEDCheckLimit()
        Me.GrnLEDCheckLimit()
        Me.PreOrgLEDCheckLimit()
        Me.PreRedLEDCheckLimit()
        Me.PostRedLEDCheckLimit()

        Me.PostOrgLEDView_Clear()
        Me.PostOrgLEDView_Update()

    End Sub

    Private Sub PostOrgLED_Disable()
        ' Parks the disabled zone at the single point 23 before hiding its arc range.
        rangePostOrgLED.EditValue = New TrackBarRange(23, 23)
        rangePostOrgLED.Enabled = False
        Me.lblPostOrgLED.Enabled = False
        Me.lblPostOrgLEDMin.Enabled = False
        Me.lblPostOrgLEDMax.Enabled = False
        Me.PostOrgLEDView_Clear()
    End Sub

    ''' <summary>
    ''' Redraws on every edit, including edits made by the limit checks, because setting EditValue
    ''' re-enters this handler; the limits themselves are enforced only on MouseUp or when a zone is
    ''' enabled.
    ''' </summary>
    Private Sub rangePostRedLED_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangePostRedLED.EditValueChanged
        PostRedLEDView_Clear()
        PostRedLEDView_Update()

        m_barGraphChanged = 1

        Me.lblPostRedLEDMin.Text = "MIN: " & Me.rangePostRedLED.Value.Minimum.ToString

        Me.lblPostRedLEDMax.Text = "MAX: " & Me.rangePostRedLED.Value.Maximum.ToString

    End Sub

    Private Sub rangePostRedLED_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rangePostRedLED.MouseUp
        Me.PostRedLEDCheckLimit()
    End Sub

    ''' <summary>
    ''' Acts only when the red zone is checked and starts at or below its neighbour's maximum; the
    ''' neighbour is post-orange when checked, otherwise green. A single-point red zone above 20
    ''' pushes the neighbour down instead of moving itself: red at 22 over orange 18..23 leaves
    ''' orange at 18..21. A single-point red zone at 20 or below is lifted past the neighbour: red
    ''' at 10 with neighbour maximum 15 becomes 16..16.
    ''' </summary>
    Private Function PostRedLEDCheckLimit() As Boolean

        Dim AdjacentTrackBar As New DevExpress.XtraEditors.RangeTrackBarControl
        Dim SelectedTrackBar As New DevExpress.XtraEditors.RangeTrackBarControl

        SelectedTrackBar = Me.rangePostRedLED

        If Me.cbPostOrgLED.Checked = True Then
            AdjacentTrackBar = Me.rangePostOrgLED
        Else
            AdjacentTrackBar = Me.rangeGrnLED
        End If

        If SelectedTrackBar.Value.Minimum <= AdjacentTrackBar.Value.Maximum And Me.cbPostRedLED.Checked = True Then

            If SelectedTrackBar.Value.Maximum = SelectedTrackBar.Value.Minimum Then

                If SelectedTrackBar.Value.Maximum > 20 Then
                    If AdjacentTrackBar.Value.Maximum = AdjacentTrackBar.Value.Minimum Then
                        AdjacentTrackBar.EditValue = New TrackBarRange(SelectedTrackBar.Value.Maximum - 1, SelectedTrackBar.Value.Maximum - 1)
                    Else
                        ' Taking the smaller minimum keeps the neighbour's lower end unless it
                        ' would sit above the new top, so neighbour 23..24 under red at 22 becomes
                        ' 21..21.
                        AdjacentTrackBar.EditValue = New TrackBarRange(Math.Min(AdjacentTrackBar.Value.Minimum, SelectedTrackBar.Value.Minimum - 1), SelectedTrackBar.Value.Minimum - 1)
                    End If

                Else
                    If SelectedTrackBar.Value.Maximum = SelectedTrackBar.Value.Minimum Then
                        SelectedTrackBar.EditValue = New TrackBarRange(AdjacentTrackBar.Value.Maximum + 1, AdjacentTrackBar.Value.Maximum + 1)
                    Else
                        SelectedTrackBar.EditValue = New TrackBarRange(AdjacentTrackBar.Value.Maximum + 1, SelectedTrackBar.Value.Maximum)
                    End If

                End If
            Else
                ' A red span keeps its maximum, and its minimum is raised to one past the
                ' neighbour. For example, red 12..25 with neighbour maximum 15 becomes 16..25, and
                ' red 12..14 within it becomes 16..16.
                SelectedTrackBar.EditValue = New TrackBarRange(AdjacentTrackBar.Value.Maximum + 1, Math.Max(AdjacentTrackBar.Value.Maximum + 1, SelectedTrackBar.Value.Maximum))
            End If

        End If

    End Function

    ''' <summary>
    ''' Paints the post-red range red with the same offset widening as the post-orange view.
    ''' </summary>
    Private Sub PostRedLEDView_Update()
        Me.ArcScaleComponent9.BeginUpdate()
        Me.arcScaleRangePostRed.AppearanceRange.ContentBrush = New SolidBrushObject(Color.Red)
        Me.arcScaleRangePostRed.EndValue = Me.rangePostRedLED.Value.Maximum + m_LEDBarGraphMaxOffset
        Me.arcScaleRangePostRed.StartValue = Me.rangePostRedLED.Value.Minimum - m_LEDBarGraphMinOffset
        Me.arcScaleRangePostRed.Name = "5"
        Me.ArcScaleComponent9.Ranges.AddRange(New IRange() {Me.arcScaleRangePostRed})
        Me.ArcScaleComponent9.EndUpdate()
    End Sub

    ''' <summary>
    ''' Transparent counterpart of PostRedLEDView_Update, with the same Byte conversion of the
    ''' current start and end.
    ''' </summary>
    Private Sub PostRedLEDView_Clear()
        Dim startValue As Byte = arcScaleRangePostRed.StartValue
        Dim endValue As Byte = arcScaleRangePostRed.EndValue

        Me.ArcScaleComponent9.BeginUpdate()
        Me.arcScaleRangePostRed.AppearanceRange.ContentBrush = New SolidBrushObject(Color.Transparent)
        Me.arcScaleRangePostRed.EndValue = endValue + m_LEDBarGraphMaxOffset
        Me.arcScaleRangePostRed.StartValue = startValue - m_LEDBarGraphMinOffset
        Me.arcScaleRangePostRed.Name = "5"
        Me.ArcScaleComponent9.Ranges.AddRange(New IRange() {arcScaleRangePostRed})
        Me.ArcScaleComponent9.EndUpdate()
    End Sub

    Private Sub cbPostRedLED_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPostRedLED.CheckedChanged
        If cbPostRedLED.Checked = True Then
            PostRedLED_Enable()
        Else
            PostRedLED_Disable()
        End If

        m_barGraphChanged = 1
    End Sub

    ''' <summary>
    ''' Runs the red zone's check first, then the post-orange, green, pre-orange and pre-red checks,
    ''' so the chain of pushes settles before the range is redrawn.
    ''' </summary>
    Private Sub PostRedLED_Enable()
        rangePostRedLED.Enabled = True
        Me.lblPostRedLED.Enabled = True
        Me.lblPostRedLEDMin.Enabled = True
        Me.lblPostRedLEDMax.Enabled = True
        Me.PostRedLEDCheckLimit()
        Me.PostOrgLEDCheckLimit()
        Me.GrnLEDCheckLimit()
        Me.PreOrgLEDCheckLimit()
        Me.PreRedLEDCheckLimit()

        Me.PostRedLEDView_Clear()
        Me.PostRedLEDView_Update()

    End Sub

    Private Sub PostRedLED_Disable()
        ' Parks the disabled red zone at the single point 24, one above where a disabled
        ' post-orange zone sits.
        rangePostRedLED.EditValue = New TrackBarRange(24, 24)
        rangePostRedLED.Enabled = False
        Me.lblPostRedLED.Enabled = False
        Me.lblPostRedLEDMin.Enabled = False
        Me.lblPostRedLEDMax.Enabled = False
        Me.PostRedLEDView_Clear()
    End Sub

    ''' <summary>
    ''' Text drawn through CreateGraphics is not retained, so the next repaint of the bar erases it.
    ''' </summary>
    Private Sub SetProgressBarText(ByVal Target As ProgressBar, ByVal Text As String, ByVal Location As ProgressBarTextLocation, ByVal TextColor As Color, ByVal TextFont As Font)

        'null ref check
        If Target Is Nothing Then
            Throw New ArgumentException("Null Target")
        End If

        ' Repaints the bar first, which clears text left by an earlier call.
        Target.Refresh()

        'no text has been provided, so generate a percentage
        If String.IsNullOrEmpty(Text) = True Then
            ' Percentage of the way from Minimum to Maximum, rounded: value 30 on 0..200 gives
            ' 15%. If Maximum equals Minimum the Double division yields NaN or infinity and CInt
            ' throws an OverflowException.
            Text = CInt((Target.Value - Target.Minimum) / (Target.Maximum - Target.Minimum) * 100) & "%"
        End If

        'draw percentage text on progress bar
        Using g As Graphics = Target.CreateGraphics, TextBrush As New SolidBrush(TextColor)
            ' IIf evaluates both branches, so the text is measured even for Left; x is 5 or half
            ' the width minus half the text width.
            g.DrawString(Text, TextFont, TextBrush, New PointF(CSng(IIf(Location = ProgressBarTextLocation.Left, 5, (Target.Width / 2) - (g.MeasureString(Text, TextFont).Width / 2))), CSng((Target.Height / 2) - (g.MeasureString(Text, TextFont).Height / 2))))
        End Using

    End Sub

#End Region

#Region " Classes "

    ''' <summary>
    ''' Orders CWidebandFailsafe.PointPair items by Lambda; any other item makes the cast throw
    ''' InvalidCastException. For non-string values CaseInsensitiveComparer falls back to their
    ''' IComparable ordering.
    ''' </summary>
    Public Class PointCompareAFR
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim p1 As CWidebandFailsafe.PointPair = CType(x, CWidebandFailsafe.PointPair)
            Dim p2 As CWidebandFailsafe.PointPair = CType(y, CWidebandFailsafe.PointPair)

            Dim CaseInsensitiveComparer As New CaseInsensitiveComparer

            Return CaseInsensitiveComparer.Compare(p1.Lambda, p2.Lambda)

        End Function

    End Class

#End Region ' Classes

#Region " Delegates "

    'for write debug
    Private Delegate Sub m_WriteDebugDelegate(ByVal Message As String, ByVal DisplayMsgbox As Boolean)

    Private Delegate Sub m_StatusChangedDelegate()
    Private Delegate Sub m_MessageReceivedDelegate()

#End Region ' Delegates

End Class
