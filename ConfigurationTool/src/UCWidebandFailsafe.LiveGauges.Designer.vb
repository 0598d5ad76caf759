Partial Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'ArcScaleBackgroundLayerComponent8
        '
        Me.ArcScaleBackgroundLayerComponent8.Name = "arcScaleBackgroundLayerComponent10"
        Me.ArcScaleBackgroundLayerComponent8.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent8.Size = New System.Drawing.SizeF(216.0!, 216.0!)
        Me.ArcScaleBackgroundLayerComponent8.ZOrder = 999
        '
        'ArcScaleNeedleComponent4
        '
        Me.ArcScaleNeedleComponent4.ArcScale = Me.ArcScaleComponent7
        Me.ArcScaleNeedleComponent4.Name = "arcScaleNeedleComponent7"
        Me.ArcScaleNeedleComponent4.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent4.StartOffset = -23.5!
        Me.ArcScaleNeedleComponent4.ZOrder = -50
        '
        'ArcScaleComponent8
        '
        Me.ArcScaleComponent8.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Silver")
        Me.ArcScaleComponent8.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent8.EndAngle = -30.0!
        Me.ArcScaleComponent8.MajorTickCount = 8
        Me.ArcScaleComponent8.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent8.MajorTickmark.ShapeOffset = -4.0!
        Me.ArcScaleComponent8.MajorTickmark.ShapeType = CType(25, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent8.MajorTickmark.TextOffset = -15.0!
        Me.ArcScaleComponent8.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.LeftToRight
        Me.ArcScaleComponent8.MaxValue = 700.0!
        Me.ArcScaleComponent8.MinorTickCount = 4
        Me.ArcScaleComponent8.MinorTickmark.ShapeType = CType(26, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent8.Name = "arcScaleComponent11"
        Me.ArcScaleComponent8.RadiusX = 65.0!
        Me.ArcScaleComponent8.RadiusY = 65.0!
        Me.ArcScaleComponent8.StartAngle = -240.0!
        Me.ArcScaleComponent8.ZOrder = -1
        '
        'gaugeAFR
        '
        Me.gaugeAFR.AutoLayout = False
        Me.gaugeAFR.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.CircularGauge3})
        Me.gaugeAFR.Location = New System.Drawing.Point(28, 34)
        Me.gaugeAFR.Name = "gaugeAFR"
        Me.gaugeAFR.Size = New System.Drawing.Size(260, 260)
        Me.gaugeAFR.TabIndex = 0
        '
        'CircularGauge3
        '
        Me.CircularGauge3.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent() {Me.ArcScaleBackgroundLayerComponent5, Me.ArcScaleBackgroundLayerComponent6})
        Me.CircularGauge3.Bounds = New System.Drawing.Rectangle(-1, 6, 255, 243)
        Me.CircularGauge3.Name = "CircularGauge3"
        Me.CircularGauge3.Needles.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent() {Me.ArcScaleNeedleComponent3})
        Me.CircularGauge3.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {Me.ArcScaleComponent5})
        '
        'ArcScaleBackgroundLayerComponent5
        '
        Me.ArcScaleBackgroundLayerComponent5.ArcScale = Me.ArcScaleComponent5
        Me.ArcScaleBackgroundLayerComponent5.Name = "arcScaleBackgroundLayerComponent7"
        Me.ArcScaleBackgroundLayerComponent5.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent5.ZOrder = 1000
        '
        'ArcScaleComponent5
        '
        Me.ArcScaleComponent5.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.ArcScaleComponent5.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:LightGrey")
        Me.ArcScaleComponent5.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent5.EndAngle = 60.0!
        Me.ArcScaleComponent5.MajorTickCount = 9
        Me.ArcScaleComponent5.MajorTickmark.FormatString = "{0:F1}"
        Me.ArcScaleComponent5.MajorTickmark.ShapeOffset = -11.0!
        Me.ArcScaleComponent5.MajorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent5.MajorTickmark.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent5.MajorTickmark.TextOffset = -28.0!
        Me.ArcScaleComponent5.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.LeftToRight
        Me.ArcScaleComponent5.MaxValue = 17.0!
        Me.ArcScaleComponent5.MinorTickCount = 5
        Me.ArcScaleComponent5.MinorTickmark.ShapeOffset = -5.0!
        Me.ArcScaleComponent5.MinorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent5.MinorTickmark.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent5.MinValue = 8.5!
        Me.ArcScaleComponent5.Name = "arcScaleComponent7"
        Me.ArcScaleComponent5.RadiusX = 122.0!
        Me.ArcScaleComponent5.RadiusY = 122.0!
        Me.ArcScaleComponent5.StartAngle = -240.0!
        Me.ArcScaleComponent5.Value = 8.5!
        '
        'ArcScaleBackgroundLayerComponent6
        '
        Me.ArcScaleBackgroundLayerComponent6.ArcScale = Me.ArcScaleComponent5
        Me.ArcScaleBackgroundLayerComponent6.Name = "arcScaleBackgroundLayerComponent10"
        Me.ArcScaleBackgroundLayerComponent6.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent6.Size = New System.Drawing.SizeF(216.0!, 216.0!)
        Me.ArcScaleBackgroundLayerComponent6.ZOrder = 999
        '
        'ArcScaleNeedleComponent3
        '
        Me.ArcScaleNeedleComponent3.ArcScale = Me.ArcScaleComponent5
        Me.ArcScaleNeedleComponent3.Name = "arcScaleNeedleComponent7"
        Me.ArcScaleNeedleComponent3.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent3.StartOffset = -23.5!
        Me.ArcScaleNeedleComponent3.ZOrder = -50
        '
        'ArcScaleBackgroundLayerComponent1
        '
        Me.ArcScaleBackgroundLayerComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleBackgroundLayerComponent1.Name = "arcScaleBackgroundLayerComponent7"
        Me.ArcScaleBackgroundLayerComponent1.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent1.ZOrder = 1000
        '
        'ArcScaleComponent1
        '
        Me.ArcScaleComponent1.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.ArcScaleComponent1.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:LightGrey")
        Me.ArcScaleComponent1.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent1.EndAngle = 60.0!
        Me.ArcScaleComponent1.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent1.MajorTickmark.ShapeOffset = -11.0!
        Me.ArcScaleComponent1.MajorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent1.MajorTickmark.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent1.MajorTickmark.TextOffset = -28.0!
        Me.ArcScaleComponent1.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.LeftToRight
        Me.ArcScaleComponent1.MaxValue = 100.0!
        Me.ArcScaleComponent1.MinorTickCount = 4
        Me.ArcScaleComponent1.MinorTickmark.ShapeOffset = -5.0!
        Me.ArcScaleComponent1.MinorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent1.MinorTickmark.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent1.Name = "arcScaleComponent7"
        Me.ArcScaleComponent1.RadiusX = 122.0!
        Me.ArcScaleComponent1.RadiusY = 122.0!
        Me.ArcScaleComponent1.StartAngle = -240.0!
        '
        'ArcScaleBackgroundLayerComponent2
        '
        Me.ArcScaleBackgroundLayerComponent2.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleBackgroundLayerComponent2.Name = "arcScaleBackgroundLayerComponent10"
        Me.ArcScaleBackgroundLayerComponent2.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent2.Size = New System.Drawing.SizeF(216.0!, 216.0!)
        Me.ArcScaleBackgroundLayerComponent2.ZOrder = 999
        '
        'ArcScaleNeedleComponent1
        '
        Me.ArcScaleNeedleComponent1.ArcScale = Me.ArcScaleComponent1
        Me.ArcScaleNeedleComponent1.Name = "arcScaleNeedleComponent7"
        Me.ArcScaleNeedleComponent1.Shader = New DevExpress.XtraGauges.Core.Drawing.StyleShader("Colors[Style1:Red;Style2:White]")
        Me.ArcScaleNeedleComponent1.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.ArcScaleNeedleComponent1.StartOffset = -23.5!
        Me.ArcScaleNeedleComponent1.ZOrder = -50
        '
        'ArcScaleComponent2
        '
        Me.ArcScaleComponent2.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Silver")
        Me.ArcScaleComponent2.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent2.EndAngle = -30.0!
        Me.ArcScaleComponent2.MajorTickCount = 8
        Me.ArcScaleComponent2.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent2.MajorTickmark.ShapeOffset = -4.0!
        Me.ArcScaleComponent2.MajorTickmark.ShapeType = CType(25, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent2.MajorTickmark.TextOffset = -15.0!
        Me.ArcScaleComponent2.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.LeftToRight
        Me.ArcScaleComponent2.MaxValue = 700.0!
        Me.ArcScaleComponent2.MinorTickCount = 4
        Me.ArcScaleComponent2.MinorTickmark.ShapeType = CType(26, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent2.Name = "arcScaleComponent11"
        Me.ArcScaleComponent2.RadiusX = 65.0!
        Me.ArcScaleComponent2.RadiusY = 65.0!
        Me.ArcScaleComponent2.StartAngle = -240.0!
        Me.ArcScaleComponent2.ZOrder = -1
        '
        'tmrSlowRefresh
        '
        Me.tmrSlowRefresh.Interval = 500
        '
        'tmrConfigurationSave
        '
        Me.tmrConfigurationSave.Interval = 2000
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(103, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "seconds"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NumericUpDown1.Location = New System.Drawing.Point(20, 3)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(65, 20)
        Me.NumericUpDown1.TabIndex = 63
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ArcScaleRangeBarComponent1
        '
        Me.ArcScaleRangeBarComponent1.AppearanceRangeBar.ContentBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Red")
        Me.ArcScaleRangeBarComponent1.ArcScale = Me.ArcScaleComponent5
        Me.ArcScaleRangeBarComponent1.Name = "CircularGauge3_RangeBar1"
        Me.ArcScaleRangeBarComponent1.ZOrder = -10
        '
        'ArcScaleBackgroundLayerComponent10
        '
        Me.ArcScaleBackgroundLayerComponent10.Name = "arcScaleBackgroundLayerComponent10"
        Me.ArcScaleBackgroundLayerComponent10.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent10.Size = New System.Drawing.SizeF(216.0!, 216.0!)
        Me.ArcScaleBackgroundLayerComponent10.ZOrder = 999
        '
        'ArcScaleBackgroundLayerComponent9
        '
        Me.ArcScaleBackgroundLayerComponent9.Name = "arcScaleBackgroundLayerComponent7"
        Me.ArcScaleBackgroundLayerComponent9.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType)
        Me.ArcScaleBackgroundLayerComponent9.ZOrder = 1000
        '
        'ArcScaleComponent6
        '
        Me.ArcScaleComponent6.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.ArcScaleComponent6.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:LightGrey")
        Me.ArcScaleComponent6.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent6.EndAngle = 60.0!
        Me.ArcScaleComponent6.MajorTickCount = 26
        Me.ArcScaleComponent6.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent6.MajorTickmark.ShapeOffset = -11.0!
        Me.ArcScaleComponent6.MajorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent6.MajorTickmark.ShapeType = CType(22, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent6.MajorTickmark.TextOffset = -28.0!
        Me.ArcScaleComponent6.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.LeftToRight
        Me.ArcScaleComponent6.MaxValue = 26.0!
        Me.ArcScaleComponent6.MinorTickCount = 0
        Me.ArcScaleComponent6.MinorTickmark.ShapeOffset = -5.0!
        Me.ArcScaleComponent6.MinorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(0.5!, 1.0!)
        Me.ArcScaleComponent6.MinorTickmark.ShapeType = CType(23, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.ArcScaleComponent6.MinValue = 1.0!
        Me.ArcScaleComponent6.Name = "arcScaleComponent7"
        Me.ArcScaleComponent6.RadiusX = 122.0!
        Me.ArcScaleComponent6.RadiusY = 122.0!
        Me.ArcScaleComponent6.StartAngle = -240.0!
        Me.ArcScaleComponent6.Value = 1.0!
        '
        'UCWidebandFailsafe
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Controls.Add(Me.tabSD)
        Me.Name = "UCWidebandFailsafe"
        Me.Size = New System.Drawing.Size(965, 600)
        CType(Me.tabSD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSD.ResumeLayout(False)
        Me.tabSDConfiguration.ResumeLayout(False)
        Me.grpAFRScale.ResumeLayout(False)
        Me.grpRPM.ResumeLayout(False)
        Me.grpRPM.PerformLayout()
        Me.grpAlarmStatus.ResumeLayout(False)
        Me.grpAlarmStatus.PerformLayout()
        CType(Me.picSystemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPressScale.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpDevice.ResumeLayout(False)
        Me.grpDevice.PerformLayout()
        Me.grpGraph.ResumeLayout(False)
        Me.grpConfig.ResumeLayout(False)
        Me.tableAlarm.ResumeLayout(False)
        Me.tableAlarm.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.nudGuardTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.nudAlarmResetTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSDGauges.ResumeLayout(False)
        Me.grpGaugeConfig.ResumeLayout(False)
        Me.grpLEDView.ResumeLayout(False)
        CType(Me.CircularGauge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAlarmFlash.ResumeLayout(False)
        Me.grpAlarmFlash.PerformLayout()
        CType(Me.radioFlashType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radioFlashSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDimmer.ResumeLayout(False)
        CType(Me.radioDimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIntensityPicker.ResumeLayout(False)
        Me.grpIntensityPicker.PerformLayout()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLEDColor.ResumeLayout(False)
        Me.grpLEDColor.PerformLayout()
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePreOrgLED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePreOrgLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePreRedLED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePreRedLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeGrnLED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeGrnLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePostOrgLED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePostOrgLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePostRedLED.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangePostRedLED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplayOption.ResumeLayout(False)
        Me.grpDisplayOption.PerformLayout()
        CType(Me.picBarGraph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radioBarGraph.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radioDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gaugeWhite.ResumeLayout(False)
        CType(Me.CircularGauge2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSDColorPicker.ResumeLayout(False)
        Me.grpLiveGauges.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFaceplateColor.ResumeLayout(False)
        CType(Me.radioFaceplateColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CircularGauge4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CircularGauge3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleNeedleComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleRangeBarComponent1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleBackgroundLayerComponent9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ArcScaleComponent6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
