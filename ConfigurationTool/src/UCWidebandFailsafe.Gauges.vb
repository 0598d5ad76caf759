' Lays out and styles the control's DevExpress arc gauges, then moves their needles from the
' device's periodic readings. PiSetupGauges places each gauge relative to grpGaugeConfig, picks a
' bitmap face by MaxPressure and the FacePlateColor setting, hides the drawn scale layers so only
' that bitmap shows, and sets each scale's sweep and range. PiUpdateGauges then reads
' m_WidebandFailsafe.PeriodicData and writes the AFR reading and one pressure reading, chosen by
' m_PressureMode, into ArcScaleComponent5 and ArcScaleComponent7. Setup must run first, because
' the values written later are drawn against the MaxValue it sets.
Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice


    Private Sub PiSetupGauges(Optional ByVal MaxPressure As Integer = 500)

        ' The gauge sits 10 px below and 20 px right of the group box's top-left corner, so moving
        ' grpGaugeConfig moves the gauge with it.
        gaugeBlack.Top = grpGaugeConfig.Top + 10
        gaugeBlack.Left = grpGaugeConfig.Left + 20

        ' Only 500 and 1000 have face images; any other MaxPressure leaves whatever background
        ' image the gauge already had.
        If MaxPressure = 500 Then
            gaugeBlack.BackgroundImage = My.Resources._0_500_H2O_Flow_Black_Face
        ElseIf MaxPressure = 1000 Then
            gaugeBlack.BackgroundImage = My.Resources._0_1000_H2O_Flow_Black_Face_
        End If

        gaugeBlack.BackgroundImageLayout = ImageLayout.Stretch
        gaugeBlack.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        ' Opacity 0 makes the scale and background layers invisible, so the bitmap face supplies
        ' the tick marks and numbers and only the needle is drawn over it.
        Me.ArcScaleComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleComponent2.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent2.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleNeedleComponent1.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        ' The sweep is 320 degrees, from -250 to 70. With MaxValue 500, a reading of 250 sits at
        ' the midpoint angle of -90, and each 100 units turns the needle 64 degrees.
        Me.ArcScaleComponent1.StartAngle = -250
        Me.ArcScaleComponent1.EndAngle = 70

        ' An Integer used as a condition is True when it is nonzero, so passing 0 keeps the
        ' scale's existing MaxValue.
        If MaxPressure Then
            Me.ArcScaleComponent1.MaxValue = MaxPressure
        End If

        ' Only Top is copied, so the white gauge shares the black gauge's row and keeps its own
        ' Left.
        gaugeWhite.Top = gaugeBlack.Top

        If MaxPressure = 500 Then
            gaugeWhite.BackgroundImage = My.Resources._0_500_H2O_Flow_White_Face
        ElseIf MaxPressure = 1000 Then
            gaugeWhite.BackgroundImage = My.Resources._0_1000_H2O_Flow_White_Face_
        End If

        gaugeWhite.BackgroundImageLayout = ImageLayout.Stretch
        gaugeWhite.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ArcScaleComponent3.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleComponent4.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent3.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent4.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleNeedleComponent2.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent2.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleComponent3.StartAngle = -250
        Me.ArcScaleComponent3.EndAngle = 70

        If MaxPressure Then
            Me.ArcScaleComponent3.MaxValue = MaxPressure
        End If

        PiSetGaugeColor()

        '/////Fuel / AFR Gauges
        gaugeAFR.Top = grpGaugeConfig.Top + 10
        gaugeAFR.Left = grpGaugeConfig.Left + 20

        ' The comparison is exact and case-sensitive. Any value other than "WHITE" or "BLACK"
        ' leaves both the image and BackColor unchanged, and each face gets the opposite back
        ' colour.
        If My.Settings.FacePlateColor = "WHITE" Then
            gaugeAFR.BackgroundImage = My.Resources._0_100_INJ__White_Faceplate
            gaugeAFR.BackColor = Drawing.Color.Black
        ElseIf My.Settings.FacePlateColor = "BLACK" Then
            gaugeAFR.BackgroundImage = My.Resources._0_100_INJ__Black_Faceplate
            gaugeAFR.BackColor = Drawing.Color.White
        End If

        gaugeAFR.BackgroundImageLayout = ImageLayout.Stretch
        gaugeAFR.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ArcScaleComponent5.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent5.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent6.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleNeedleComponent3.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        ' Unlike the hidden layers, this needle is recoloured through style colours rather than
        ' made transparent, so it stays visible.
        Me.ArcScaleNeedleComponent3.Shader = New DevExpress.XtraGauges.Core.Drawing.StyleShader("Colors[Style1:Red;Style2:White]")
        Me.ArcScaleComponent5.StartAngle = -250
        Me.ArcScaleComponent5.EndAngle = 70
        ' The fuel scale's maximum is fixed at 100 and does not follow MaxPressure.
        Me.ArcScaleComponent5.MaxValue = 100

        gaugePressure.Top = gaugeAFR.Top

        ' The face depends on both the range and the colour setting, so a range other than 500 or
        ' 1000 leaves the pressure gauge's image and BackColor as they were, whatever the colour.
        If MaxPressure = 500 Then
            If My.Settings.FacePlateColor = "WHITE" Then
                gaugePressure.BackgroundImage = My.Resources._0_500_H2O_Flow_White_Face
                gaugePressure.BackColor = Drawing.Color.Black
            ElseIf My.Settings.FacePlateColor = "BLACK" Then
                gaugePressure.BackgroundImage = My.Resources._0_500_H2O_Flow_Black_Face
                gaugePressure.BackColor = Drawing.Color.White
            End If
        ElseIf MaxPressure = 1000 Then
            If My.Settings.FacePlateColor = "WHITE" Then
                gaugePressure.BackgroundImage = My.Resources._0_1000_H2O_Flow_White_Face_
                gaugePressure.BackColor = Drawing.Color.Black
            ElseIf My.Settings.FacePlateColor = "BLACK" Then
                gaugePressure.BackgroundImage = My.Resources._0_1000_H2O_Flow_Black_Face_
                gaugePressure.BackColor = Drawing.Color.White
            End If
        End If

        gaugePressure.BackgroundImageLayout = ImageLayout.Stretch
        gaugePressure.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ArcScaleComponent7.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleComponent8.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent7.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleBackgroundLayerComponent8.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("Opacity[0]")
        Me.ArcScaleNeedleComponent4.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent4.Shader = New DevExpress.XtraGauges.Core.Drawing.StyleShader("Colors[Style1:Red;Style2:White]")
        Me.ArcScaleComponent7.StartAngle = -250
        Me.ArcScaleComponent7.EndAngle = 70
        If MaxPressure Then
            Me.ArcScaleComponent7.MaxValue = MaxPressure
        End If

    End Sub

    ''' <summary>
    ''' Pushes the latest periodic readings into the needles and assumes PiSetupGauges has already
    ''' set the scale ranges.
    ''' </summary>
    Private Sub PiUpdateGauges()

        ' Both inHg modes read the PSIg/inHg field and both bar modes read the bar field. Any
        ' other mode leaves the pressure needle at its last value, and the scale's MaxValue stays
        ' the same whichever unit is shown.
        If m_PressureMode = ePressureMode.inHgPSIg Or m_PressureMode = ePressureMode.VACinHg Then
            ArcScaleComponent7.Value = m_WidebandFailsafe.PeriodicData.Pressure_PSIg_InHg
        ElseIf m_PressureMode = ePressureMode.Bar Or m_PressureMode = ePressureMode.VACbar Then
            ArcScaleComponent7.Value = m_WidebandFailsafe.PeriodicData.Pressure_BAR
        End If

        ' The AFR needle is updated on every call, whatever the pressure mode.
        ArcScaleComponent5.Value = m_WidebandFailsafe.PeriodicData.AFR

    End Sub

End Class
