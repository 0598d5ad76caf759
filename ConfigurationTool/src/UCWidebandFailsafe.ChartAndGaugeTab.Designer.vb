Partial Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        'TChart1
        '

        Me.TChart1.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.Bottom.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.Bottom.Increment = 4.0R
        Me.TChart1.Axes.Bottom.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Bottom.Maximum = 30.0R
        Me.TChart1.Axes.Bottom.MaximumOffset = 5
        Me.TChart1.Axes.Bottom.Minimum = -8.0R
        Me.TChart1.Axes.Bottom.MinimumOffset = 5
        Me.TChart1.Axes.Bottom.Ticks.Length = 2
        Me.TChart1.Axes.Bottom.Title.Caption = "Pressure"
        Me.TChart1.Axes.Bottom.Title.Font.Bold = True
        Me.TChart1.Axes.Bottom.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Bottom.Title.Font.Size = 12
        Me.TChart1.Axes.Bottom.Title.Font.SizeFloat = 12.0!
        Me.TChart1.Axes.Bottom.Title.Lines = New String() {"Pressure"}
        Me.TChart1.Axes.Depth.Automatic = True
        Me.TChart1.Axes.Depth.Grid.Color = System.Drawing.Color.Gray
        Me.TChart1.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.Depth.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.Depth.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Depth.Ticks.Length = 2
        Me.TChart1.Axes.Depth.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Depth.Title.Font.Size = 9
        Me.TChart1.Axes.Depth.Title.Font.SizeFloat = 9.0!
        Me.TChart1.Axes.DepthTop.Automatic = True
        Me.TChart1.Axes.DepthTop.Grid.Color = System.Drawing.Color.Gray
        Me.TChart1.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.DepthTop.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.DepthTop.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.DepthTop.Ticks.Length = 2
        Me.TChart1.Axes.DepthTop.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.DepthTop.Title.Font.Size = 9
        Me.TChart1.Axes.DepthTop.Title.Font.SizeFloat = 9.0!
        Me.TChart1.Axes.Left.AutomaticMaximum = False
        Me.TChart1.Axes.Left.AutomaticMinimum = False
        Me.TChart1.Axes.Left.Grid.Color = System.Drawing.Color.Gray
        Me.TChart1.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.Left.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.Left.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Left.Labels.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Left.Maximum = 20.0R
        Me.TChart1.Axes.Left.MaximumOffset = 10
        Me.TChart1.Axes.Left.Minimum = 8.0R
        Me.TChart1.Axes.Left.MinimumOffset = 5
        Me.TChart1.Axes.Left.Ticks.Length = 2
        Me.TChart1.Axes.Left.Title.Caption = "Air To Fuel Ratio"
        Me.TChart1.Axes.Left.Title.Font.Bold = True
        Me.TChart1.Axes.Left.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Left.Title.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Left.Title.Font.Size = 12
        Me.TChart1.Axes.Left.Title.Font.SizeFloat = 12.0!
        Me.TChart1.Axes.Left.Title.Lines = New String() {"Air To Fuel Ratio"}
        Me.TChart1.Axes.Right.Automatic = True
        Me.TChart1.Axes.Right.Grid.Color = System.Drawing.Color.Gray
        Me.TChart1.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.Right.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.Right.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Right.Labels.Font.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Right.Ticks.Length = 2
        Me.TChart1.Axes.Right.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Right.Title.Font.Size = 9
        Me.TChart1.Axes.Right.Title.Font.SizeFloat = 9.0!
        Me.TChart1.Axes.Right.Visible = False
        Me.TChart1.Axes.Top.Automatic = True
        Me.TChart1.Axes.Top.Grid.Color = System.Drawing.Color.Gray
        Me.TChart1.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.TChart1.Axes.Top.Grid.ZPosition = 0.0R
        Me.TChart1.Axes.Top.Labels.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Top.Ticks.Length = 2
        Me.TChart1.Axes.Top.Title.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Axes.Top.Title.Font.Size = 9
        Me.TChart1.Axes.Top.Title.Font.SizeFloat = 9.0!
        Me.TChart1.Axes.Top.Visible = False
        Me.TChart1.BackColor = System.Drawing.SystemColors.ControlText
        Me.TChart1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TChart1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TChart1.Header.AdjustFrame = False
        Me.TChart1.Header.Font.Bold = True
        Me.TChart1.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Header.Font.Size = 12
        Me.TChart1.Header.Font.SizeFloat = 12.0!
        Me.TChart1.Header.Lines = New String() {""}
        Me.TChart1.Header.Visible = False
        Me.TChart1.Legend.Alignment = Steema.TeeChart.LegendAlignments.Bottom
        Me.TChart1.Legend.Bevel.ColorOne = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Legend.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TChart1.Legend.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Legend.Font.Size = 9
        Me.TChart1.Legend.Font.SizeFloat = 9.0!
        Me.TChart1.Legend.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TChart1.Legend.Shadow.Visible = True
        Me.TChart1.Legend.Title.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TChart1.Legend.Title.Font.Bold = True
        Me.TChart1.Legend.Title.Pen.Visible = False
        Me.TChart1.Location = New System.Drawing.Point(6, 6)
        Me.TChart1.Name = "TChart1"
        Me.TChart1.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.TChart1.Panel.Brush.Color = System.Drawing.SystemColors.ControlText
        Me.TChart1.Panel.Gradient.EndColor = System.Drawing.Color.Yellow
        Me.TChart1.Panel.Gradient.MiddleColor = System.Drawing.Color.Empty
        Me.TChart1.Panel.Gradient.StartColor = System.Drawing.Color.White
        Me.TChart1.Panel.MarginBottom = 10.0R
        Me.TChart1.Panel.MarginLeft = 15.0R
        Me.TChart1.Panel.MarginRight = 15.0R
        Me.TChart1.Panel.MarginTop = 10.0R
        Me.TChart1.Panel.MarginUnits = Steema.TeeChart.PanelMarginUnits.Pixels
        Me.TChart1.Panel.Pen.Width = 0
        Me.TChart1.Panel.Shadow.Height = 0
        Me.TChart1.Panel.Shadow.Width = 0
        Me.TChart1.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.TChart1.Series.Add(Me.TCUpperLimitLine)
        Me.TChart1.Series.Add(Me.TCLowerLimitLine)
        Me.TChart1.Series.Add(Me.TCAFRPoints)
        Me.TChart1.Series.Add(Me.TCCurveFit)
        Me.TChart1.Series.Add(Me.TCCursor)
        Me.TChart1.Size = New System.Drawing.Size(633, 305)
        Me.TChart1.TabIndex = 6
        Me.TChart1.Tools.Add(Me.TCDragPointUpper)
        Me.TChart1.Tools.Add(Me.TCDragPointLower)
        Me.TChart1.Tools.Add(Me.TCMarkTips)
        Me.TChart1.Tools.Add(Me.TCNPUpper)
        Me.TChart1.Tools.Add(Me.TCNPLower)
        Me.TChart1.Tools.Add(Me.TCAnnotation)
        Me.TChart1.Walls.Back.AutoHide = False
        Me.TChart1.Walls.Bottom.AutoHide = False
        Me.TChart1.Walls.Left.AutoHide = False
        Me.TChart1.Walls.Right.AutoHide = False
        Me.TChart1.Walls.Right.Brush.Color = System.Drawing.Color.Silver
        Me.TChart1.Zoom.Allow = False
        '
        'TCUpperLimitLine
        '
        Me.TCUpperLimitLine.Brush.Color = System.Drawing.Color.Red
        Me.TCUpperLimitLine.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCUpperLimitLine.Marks.ArrowLength = 1
        Me.TCUpperLimitLine.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.TCUpperLimitLine.Marks.Callout.ArrowHeadSize = 8
        Me.TCUpperLimitLine.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.TCUpperLimitLine.Marks.Callout.Distance = 0
        Me.TCUpperLimitLine.Marks.Callout.Draw3D = False
        Me.TCUpperLimitLine.Marks.Callout.Length = 1
        Me.TCUpperLimitLine.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCUpperLimitLine.Marks.Shadow.Visible = True
        Me.TCUpperLimitLine.Marks.Symbol.Shadow.Visible = True
        Me.TCUpperLimitLine.Pointer.Brush.Color = System.Drawing.Color.Red
        Me.TCUpperLimitLine.Pointer.Dark3D = False
        Me.TCUpperLimitLine.Pointer.Draw3D = False
        Me.TCUpperLimitLine.Pointer.HorizSize = 5
        Me.TCUpperLimitLine.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.TCUpperLimitLine.Pointer.VertSize = 5
        Me.TCUpperLimitLine.Pointer.Visible = True
        Me.TCUpperLimitLine.Title = "Upper Limit"
        Me.TCUpperLimitLine.XValues.DataMember = "X"
        Me.TCUpperLimitLine.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.TCUpperLimitLine.YValues.DataMember = "Y"
        '
        'TCLowerLimitLine
        '
        Me.TCLowerLimitLine.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TCLowerLimitLine.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCLowerLimitLine.Marks.ArrowLength = 1
        Me.TCLowerLimitLine.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.TCLowerLimitLine.Marks.Callout.ArrowHeadSize = 8
        Me.TCLowerLimitLine.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.TCLowerLimitLine.Marks.Callout.Distance = 0
        Me.TCLowerLimitLine.Marks.Callout.Draw3D = False
        Me.TCLowerLimitLine.Marks.Callout.Length = 1
        Me.TCLowerLimitLine.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCLowerLimitLine.Marks.Shadow.Visible = True
        Me.TCLowerLimitLine.Marks.Symbol.Shadow.Visible = True
        Me.TCLowerLimitLine.Pointer.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TCLowerLimitLine.Pointer.Dark3D = False
        Me.TCLowerLimitLine.Pointer.Draw3D = False
        Me.TCLowerLimitLine.Pointer.HorizSize = 5
        Me.TCLowerLimitLine.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.TCLowerLimitLine.Pointer.VertSize = 5
        Me.TCLowerLimitLine.Pointer.Visible = True
        Me.TCLowerLimitLine.Title = "Lower Limit"
        Me.TCLowerLimitLine.XValues.DataMember = "X"
        Me.TCLowerLimitLine.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.TCLowerLimitLine.YValues.DataMember = "Y"
        '
        'TCAFRPoints
        '
        Me.TCAFRPoints.Depth = -10
        Me.TCAFRPoints.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCAFRPoints.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.TCAFRPoints.Marks.Callout.ArrowHeadSize = 8
        Me.TCAFRPoints.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.TCAFRPoints.Marks.Callout.Distance = 0
        Me.TCAFRPoints.Marks.Callout.Draw3D = False
        Me.TCAFRPoints.Marks.Callout.Length = 0
        Me.TCAFRPoints.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCAFRPoints.Marks.Shadow.Visible = True
        Me.TCAFRPoints.Marks.Symbol.Shadow.Visible = True
        Me.TCAFRPoints.Pointer.Brush.Color = System.Drawing.Color.Yellow
        Me.TCAFRPoints.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.TCAFRPoints.Pointer.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCAFRPoints.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCAFRPoints.Pointer.Visible = True
        Me.TCAFRPoints.Title = "AFR vs Pressure"
        Me.TCAFRPoints.XValues.DataMember = "X"
        Me.TCAFRPoints.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.TCAFRPoints.YValues.DataMember = "Y"
        '
        'TCCurveFit
        '
        Me.TCCurveFit.Brush.Color = System.Drawing.Color.Blue
        Me.TCCurveFit.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.TCCurveFit.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.TCCurveFit.Marks.Callout.ArrowHeadSize = 8
        Me.TCCurveFit.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.TCCurveFit.Marks.Callout.Distance = 0
        Me.TCCurveFit.Marks.Callout.Draw3D = False
        Me.TCCurveFit.Marks.Callout.Length = 10
        Me.TCCurveFit.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCCurveFit.Marks.Shadow.Visible = True
        Me.TCCurveFit.Marks.Symbol.Shadow.Visible = True
        Me.TCCurveFit.Pointer.Brush.Color = System.Drawing.Color.Blue
        Me.TCCurveFit.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCCurveFit.Title = "CurveFit"
        Me.TCCurveFit.Visible = False
        Me.TCCurveFit.XValues.DataMember = "X"
        Me.TCCurveFit.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.TCCurveFit.YValues.DataMember = "Y"
        '
        'TCCursor
        '
        Me.TCCursor.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.TCCursor.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.TCCursor.Marks.Callout.ArrowHeadSize = 8
        Me.TCCursor.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.TCCursor.Marks.Callout.Distance = 0
        Me.TCCursor.Marks.Callout.Draw3D = False
        Me.TCCursor.Marks.Callout.Length = 0
        Me.TCCursor.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.TCCursor.Marks.Shadow.Visible = True
        Me.TCCursor.Marks.Symbol.Shadow.Visible = True
        Me.TCCursor.Pointer.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TCCursor.Pointer.HorizSize = 6
        Me.TCCursor.Pointer.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TCCursor.Pointer.Pen.Width = 3
        Me.TCCursor.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.DiagCross
        Me.TCCursor.Pointer.VertSize = 6
        Me.TCCursor.Pointer.Visible = True
        Me.TCCursor.Title = "Cursor"
        Me.TCCursor.Visible = False
        Me.TCCursor.XValues.DataMember = "X"
        Me.TCCursor.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.TCCursor.YValues.DataMember = "Y"
        '
        'TCDragPointUpper
        '
        Me.TCDragPointUpper.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.TCDragPointUpper.Series = Me.TCUpperLimitLine
        Me.TCDragPointUpper.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'TCDragPointLower
        '
        Me.TCDragPointLower.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.TCDragPointLower.Series = Me.TCLowerLimitLine
        Me.TCDragPointLower.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'TCMarkTips
        '
        Me.TCMarkTips.Series = Me.TCAFRPoints
        Me.TCMarkTips.Style = Steema.TeeChart.Styles.MarksStyles.XY
        '
        'TCNPUpper
        '
        Me.TCNPUpper.DrawLine = False
        Me.TCNPUpper.Pen.Color = System.Drawing.Color.White
        Me.TCNPUpper.Series = Me.TCUpperLimitLine
        Me.TCNPUpper.Size = 10
        Me.TCNPUpper.Style = Steema.TeeChart.Tools.NearestPointStyles.None
        '
        'TCNPLower
        '
        Me.TCNPLower.DrawLine = False
        Me.TCNPLower.Pen.Color = System.Drawing.Color.White
        Me.TCNPLower.Series = Me.TCLowerLimitLine
        Me.TCNPLower.Size = 10
        Me.TCNPLower.Style = Steema.TeeChart.Tools.NearestPointStyles.None
        '
        'TCAnnotation
        '
        Me.TCAnnotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.TCAnnotation.Height = 38
        Me.TCAnnotation.Left = 435
        Me.TCAnnotation.Position = Steema.TeeChart.Tools.AnnotationPositions.RightTop
        Me.TCAnnotation.Shape.Bottom = 128
        Me.TCAnnotation.Shape.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCAnnotation.Shape.CustomPosition = True
        Me.TCAnnotation.Shape.Font.Bold = True
        Me.TCAnnotation.Shape.Font.Brush.Color = System.Drawing.Color.White
        Me.TCAnnotation.Shape.Font.Size = 11
        Me.TCAnnotation.Shape.Font.SizeFloat = 11.0!
        Me.TCAnnotation.Shape.Left = 435
        Me.TCAnnotation.Shape.Lines = New String() {"Pressure: 0", "AFR: 0"}
        Me.TCAnnotation.Shape.Right = 535
        Me.TCAnnotation.Shape.Shadow.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TCAnnotation.Shape.Shadow.Height = 0
        Me.TCAnnotation.Shape.Shadow.Visible = True
        Me.TCAnnotation.Shape.Shadow.Width = 0
        Me.TCAnnotation.Shape.Top = 90
        Me.TCAnnotation.Text = "Pressure: 0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AFR: 0"
        Me.TCAnnotation.Top = 90
        Me.TCAnnotation.Width = 100
        '
        'tabSDGauges
        '
        Me.tabSDGauges.Controls.Add(Me.grpGaugeConfig)
        Me.tabSDGauges.Name = "tabSDGauges"
        Me.tabSDGauges.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSDGauges.Size = New System.Drawing.Size(785, 531)
        Me.tabSDGauges.Text = "Gauge Configuration"
        '
        'grpGaugeConfig
        '
        Me.grpGaugeConfig.BackColor = System.Drawing.Color.Transparent
        Me.grpGaugeConfig.BackgroundImage = My.Resources.Resources.WBFS_HALF
        Me.grpGaugeConfig.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpGaugeConfig.Controls.Add(Me.grpLEDView)
        Me.grpGaugeConfig.Controls.Add(Me.grpAlarmFlash)
        Me.grpGaugeConfig.Controls.Add(Me.grpDimmer)
        Me.grpGaugeConfig.Controls.Add(Me.grpIntensityPicker)
        Me.grpGaugeConfig.Controls.Add(Me.grpLEDColor)
        Me.grpGaugeConfig.Controls.Add(Me.grpDisplayOption)
        Me.grpGaugeConfig.Controls.Add(Me.gaugeWhite)
        Me.grpGaugeConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpGaugeConfig.ForeColor = System.Drawing.Color.Transparent
        Me.grpGaugeConfig.Location = New System.Drawing.Point(3, 3)
        Me.grpGaugeConfig.Name = "grpGaugeConfig"
        Me.grpGaugeConfig.Size = New System.Drawing.Size(779, 525)
        Me.grpGaugeConfig.TabIndex = 0
        Me.grpGaugeConfig.TabStop = False
        '
        'grpLEDView
        '
        Me.grpLEDView.Controls.Add(Me.GaugeControl1)
        Me.grpLEDView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLEDView.Location = New System.Drawing.Point(497, 288)
        Me.grpLEDView.Name = "grpLEDView"
        Me.grpLEDView.Size = New System.Drawing.Size(270, 231)
        Me.grpLEDView.TabIndex = 76
        Me.grpLEDView.TabStop = False
        '
        'GaugeControl1
        '
        Me.GaugeControl1.AutoLayout = False
        Me.GaugeControl1.BackColor = System.Drawing.Color.Transparent
        Me.GaugeControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GaugeControl1.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.CircularGauge1})
        Me.GaugeControl1.Location = New System.Drawing.Point(28, 25)
        Me.GaugeControl1.Name = "GaugeControl1"
        Me.GaugeControl1.Size = New System.Drawing.Size(216, 180)
        Me.GaugeControl1.TabIndex = 75
        '
        'CircularGauge1
        '
        Me.CircularGauge1.BackgroundLayers.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleBackgroundLayerComponent() {Me.ArcScaleBackgroundLayerComponent11})
        Me.CircularGauge1.Bounds = New System.Drawing.Rectangle(16, 18, 182, 142)
        Me.CircularGauge1.Name = "CircularGauge1"
        Me.CircularGauge1.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {Me.ArcScaleComponent9})
        '
        'ArcScaleBackgroundLayerComponent11
        '
        Me.ArcScaleBackgroundLayerComponent11.ArcScale = Me.ArcScaleComponent9
        Me.ArcScaleBackgroundLayerComponent11.Name = "bg1"
        Me.ArcScaleBackgroundLayerComponent11.ShapeType = DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType.CircularFull1
        Me.ArcScaleBackgroundLayerComponent11.ZOrder = 1000
        '
        'ArcScaleComponent9
        '
        Me.ArcScaleComponent9.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ArcScaleComponent9.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Black")
        Me.ArcScaleComponent9.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.ArcScaleComponent9.EndAngle = 60.0!
        Me.ArcScaleComponent9.MajorTickCount = 24
        Me.ArcScaleComponent9.MajorTickmark.FormatString = "{0:F0}"
        Me.ArcScaleComponent9.MajorTickmark.ShapeOffset = -10.0!
        Me.ArcScaleComponent9.MajorTickmark.ShapeScale = New DevExpress.XtraGauges.Core.Base.FactorF2D(1.0!, 8.0!)
        Me.ArcScaleComponent9.MajorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.RoundedRectangle_4
        Me.ArcScaleComponent9.MajorTickmark.TextOffset = 32.0!
        Me.ArcScaleComponent9.MajorTickmark.TextOrientation = DevExpress.XtraGauges.Core.Model.LabelOrientation.BottomInside
        Me.ArcScaleComponent9.MaxValue = 24.0!
        Me.ArcScaleComponent9.MinorTickCount = 0
        Me.ArcScaleComponent9.MinorTickmark.ShapeOffset = -2.0!
        Me.ArcScaleComponent9.MinorTickmark.ShapeType = DevExpress.XtraGauges.Core.Model.TickmarkShapeType.FanShape_4
        Me.ArcScaleComponent9.MinValue = 1.0!
        Me.ArcScaleComponent9.Name = "scale1"
        Me.ArcScaleComponent9.RadiusX = 105.0!
        Me.ArcScaleComponent9.RadiusY = 105.0!
        Me.ArcScaleComponent9.StartAngle = -240.0!
        Me.ArcScaleComponent9.Value = 1.0!
        '
        'grpAlarmFlash
        '
        Me.grpAlarmFlash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.grpAlarmFlash.Controls.Add(Me.lblFlash)
        Me.grpAlarmFlash.Controls.Add(Me.lblSpeed)
        Me.grpAlarmFlash.Controls.Add(Me.radioFlashType)
        Me.grpAlarmFlash.Controls.Add(Me.radioFlashSpeed)
        Me.grpAlarmFlash.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAlarmFlash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpAlarmFlash.Location = New System.Drawing.Point(211, 355)
        Me.grpAlarmFlash.Name = "grpAlarmFlash"
        Me.grpAlarmFlash.Size = New System.Drawing.Size(270, 134)
        Me.grpAlarmFlash.TabIndex = 3
        Me.grpAlarmFlash.TabStop = False
        Me.grpAlarmFlash.Text = "Alarm Flash"
        '
        'lblFlash
        '
        Me.lblFlash.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblFlash.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lblFlash.Appearance.Options.UseFont = True
        Me.lblFlash.Location = New System.Drawing.Point(153, 10)
        Me.lblFlash.Name = "lblFlash"
        Me.lblFlash.Size = New System.Drawing.Size(65, 16)
        Me.lblFlash.TabIndex = 6
        Me.lblFlash.Text = "Flash Mode"
        '
        'lblSpeed
        '
        Me.lblSpeed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblSpeed.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lblSpeed.Appearance.Options.UseFont = True
        Me.lblSpeed.Location = New System.Drawing.Point(194, 33)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(70, 16)
        Me.lblSpeed.TabIndex = 5
        Me.lblSpeed.Text = "Flash Speed"
        '
        'radioFlashType
        '
        Me.radioFlashType.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.radioFlashType.AutoSizeInLayoutControl = True
        Me.radioFlashType.EditValue = "Nothing"
        Me.radioFlashType.Location = New System.Drawing.Point(12, 19)
        Me.radioFlashType.Name = "radioFlashType"
        Me.radioFlashType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.radioFlashType.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.radioFlashType.Properties.Appearance.Options.UseBackColor = True
        Me.radioFlashType.Properties.Appearance.Options.UseFont = True
        Me.radioFlashType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.radioFlashType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Nothing", "Nothing"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Mode 1", "Mode 1"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Mode 2", "Mode 2"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Mode 3", "Mode 3")})
        Me.radioFlashType.Size = New System.Drawing.Size(72, 104)
        Me.radioFlashType.TabIndex = 2
        '
        'radioFlashSpeed
        '
        Me.radioFlashSpeed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.radioFlashSpeed.AutoSizeInLayoutControl = True
        Me.radioFlashSpeed.EditValue = "Slow"
        Me.radioFlashSpeed.Location = New System.Drawing.Point(194, 55)
        Me.radioFlashSpeed.Name = "radioFlashSpeed"
        Me.radioFlashSpeed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.radioFlashSpeed.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.radioFlashSpeed.Properties.Appearance.Options.UseBackColor = True
        Me.radioFlashSpeed.Properties.Appearance.Options.UseFont = True
        Me.radioFlashSpeed.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.radioFlashSpeed.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Slow", "Slow"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Fast", "Fast")})
        Me.radioFlashSpeed.Size = New System.Drawing.Size(53, 59)
        Me.radioFlashSpeed.TabIndex = 1
        '
        'grpDimmer
        '
        Me.grpDimmer.Controls.Add(Me.radioDimmer)
        Me.grpDimmer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDimmer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpDimmer.Location = New System.Drawing.Point(3, 374)
        Me.grpDimmer.Name = "grpDimmer"
        Me.grpDimmer.Size = New System.Drawing.Size(202, 104)
        Me.grpDimmer.TabIndex = 6
        Me.grpDimmer.TabStop = False
        Me.grpDimmer.Text = "Dimmer Max Brightness"
        '
        'radioDimmer
        '
        Me.radioDimmer.AutoSizeInLayoutControl = True
        Me.radioDimmer.EditValue = "12V"
        Me.radioDimmer.Location = New System.Drawing.Point(52, 40)
        Me.radioDimmer.Name = "radioDimmer"
        Me.radioDimmer.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.radioDimmer.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.radioDimmer.Properties.Appearance.Options.UseBackColor = True
        Me.radioDimmer.Properties.Appearance.Options.UseFont = True
        Me.radioDimmer.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.radioDimmer.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("12V", "12 Volts"), New DevExpress.XtraEditors.Controls.RadioGroupItem("GND", "Ground")})
        Me.radioDimmer.Size = New System.Drawing.Size(85, 53)
        Me.radioDimmer.TabIndex = 0
        '
        'grpIntensityPicker
        '
        Me.grpIntensityPicker.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpIntensityPicker.Controls.Add(Me.sliderIntensity)
        Me.grpIntensityPicker.Controls.Add(Me.lblPresets)
        Me.grpIntensityPicker.Controls.Add(Me.RadioGroup1)
        Me.grpIntensityPicker.Controls.Add(Me.sliderBlue)
        Me.grpIntensityPicker.Controls.Add(Me.sliderGreen)
        Me.grpIntensityPicker.Controls.Add(Me.sliderRed)
        Me.grpIntensityPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIntensityPicker.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpIntensityPicker.Location = New System.Drawing.Point(291, 22)
        Me.grpIntensityPicker.Name = "grpIntensityPicker"
        Me.grpIntensityPicker.Size = New System.Drawing.Size(200, 327)
        Me.grpIntensityPicker.TabIndex = 7
        Me.grpIntensityPicker.TabStop = False
        Me.grpIntensityPicker.Text = "Display Intensity"
        Me.grpIntensityPicker.Visible = False
        '
        'sliderIntensity
        '
        Me.sliderIntensity.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.sliderIntensity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sliderIntensity.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderIntensity.Location = New System.Drawing.Point(13, 130)
        Me.sliderIntensity.Maximum = 127
        Me.sliderIntensity.Name = "sliderIntensity"
        Me.sliderIntensity.Size = New System.Drawing.Size(175, 34)
        Me.sliderIntensity.TabIndex = 5
        Me.sliderIntensity.Text = "LED Display"
        Me.sliderIntensity.TrackMarker = False
        Me.sliderIntensity.Value = 0
        '
        'lblPresets
        '
        Me.lblPresets.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblPresets.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lblPresets.Appearance.Options.UseFont = True
        Me.lblPresets.Location = New System.Drawing.Point(62, 169)
        Me.lblPresets.Name = "lblPresets"
        Me.lblPresets.Size = New System.Drawing.Size(71, 16)
        Me.lblPresets.TabIndex = 4
        Me.lblPresets.Text = "GALRILOR Presets"
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RadioGroup1.EditValue = "RED"
        Me.RadioGroup1.Location = New System.Drawing.Point(62, 191)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.RadioGroup1.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup1.Properties.Appearance.Options.UseFont = True
        Me.RadioGroup1.Properties.AppearanceFocused.ForeColor = System.Drawing.Color.Black
        Me.RadioGroup1.Properties.AppearanceFocused.Options.UseForeColor = True
        Me.RadioGroup1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("RED", "Red"), New DevExpress.XtraEditors.Controls.RadioGroupItem("CIVICWHITE", "White"), New DevExpress.XtraEditors.Controls.RadioGroupItem("DODGEWHITE", "Violet"), New DevExpress.XtraEditors.Controls.RadioGroupItem("GMTEAL", "Teal"), New DevExpress.XtraEditors.Controls.RadioGroupItem("FORDGREEN", "Light Green"), New DevExpress.XtraEditors.Controls.RadioGroupItem("BLUE", "Blue"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ORANGE", "Orange")})
        Me.RadioGroup1.Size = New System.Drawing.Size(91, 146)
        Me.RadioGroup1.TabIndex = 3
        '
        'sliderBlue
        '
        Me.sliderBlue.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.sliderBlue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sliderBlue.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderBlue.Location = New System.Drawing.Point(13, 93)
        Me.sliderBlue.Maximum = 127
        Me.sliderBlue.Name = "sliderBlue"
        Me.sliderBlue.Size = New System.Drawing.Size(175, 34)
        Me.sliderBlue.TabIndex = 2
        Me.sliderBlue.Text = "Blue"
        Me.sliderBlue.TrackMarker = False
        Me.sliderBlue.Value = 0
        '
        'sliderGreen
        '
        Me.sliderGreen.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.sliderGreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sliderGreen.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderGreen.Location = New System.Drawing.Point(13, 56)
        Me.sliderGreen.Maximum = 127
        Me.sliderGreen.Name = "sliderGreen"
        Me.sliderGreen.Size = New System.Drawing.Size(175, 34)
        Me.sliderGreen.TabIndex = 1
        Me.sliderGreen.Text = "Green"
        Me.sliderGreen.TrackMarker = False
        Me.sliderGreen.Value = 0
        '
        'sliderRed
        '
        Me.sliderRed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.sliderRed.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sliderRed.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderRed.Location = New System.Drawing.Point(13, 19)
        Me.sliderRed.Maximum = 127
        Me.sliderRed.Name = "sliderRed"
        Me.sliderRed.Size = New System.Drawing.Size(175, 42)
        Me.sliderRed.TabIndex = 0
        Me.sliderRed.Text = "Red"
        Me.sliderRed.TrackMarker = False
        Me.sliderRed.Value = 0
        '
        'grpLEDColor
        '
        Me.grpLEDColor.Controls.Add(Me.lblPostRedLEDMax)
        Me.grpLEDColor.Controls.Add(Me.lblPostOrgLEDMax)
        Me.grpLEDColor.Controls.Add(Me.lblGrnLEDMax)
        Me.grpLEDColor.Controls.Add(Me.lblPreOrgLEDMax)
        Me.grpLEDColor.Controls.Add(Me.lblPostRedLEDMin)
        Me.grpLEDColor.Controls.Add(Me.lblGrnLEDMin)
        Me.grpLEDColor.Controls.Add(Me.lblPostOrgLEDMin)
        Me.grpLEDColor.Controls.Add(Me.lblPreOrgLEDMin)
        Me.grpLEDColor.Controls.Add(Me.lblPreRedLEDMax)
        Me.grpLEDColor.Controls.Add(Me.lblPreRedLEDMin)
        Me.grpLEDColor.Controls.Add(Me.RadioGroup2)
        Me.grpLEDColor.Controls.Add(Me.cbPostRedLED)
        Me.grpLEDColor.Controls.Add(Me.LabelControl1)
        Me.grpLEDColor.Controls.Add(Me.cbPostOrgLED)
        Me.grpLEDColor.Controls.Add(Me.cbPreRedLED)
        Me.grpLEDColor.Controls.Add(Me.cbPreOrgLED)
        Me.grpLEDColor.Controls.Add(Me.lblPostRedLED)
        Me.grpLEDColor.Controls.Add(Me.lblPostOrgLED)
        Me.grpLEDColor.Controls.Add(Me.lblGrnLED)
        Me.grpLEDColor.Controls.Add(Me.rangePreOrgLED)
        Me.grpLEDColor.Controls.Add(Me.lblPreOrgLED)
        Me.grpLEDColor.Controls.Add(Me.rangePreRedLED)
        Me.grpLEDColor.Controls.Add(Me.lblPreRedLED)
        Me.grpLEDColor.Controls.Add(Me.rangeGrnLED)
        Me.grpLEDColor.Controls.Add(Me.rangePostOrgLED)
        Me.grpLEDColor.Controls.Add(Me.rangePostRedLED)
        Me.grpLEDColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLEDColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpLEDColor.Location = New System.Drawing.Point(502, 22)
        Me.grpLEDColor.Name = "grpLEDColor"
        Me.grpLEDColor.Size = New System.Drawing.Size(268, 257)
        Me.grpLEDColor.TabIndex = 4
        Me.grpLEDColor.TabStop = False
        Me.grpLEDColor.Text = "Bar-Graph LED Color"
        '
        'lblPostRedLEDMax
        '
        Me.lblPostRedLEDMax.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblPostRedLEDMax.Appearance.Options.UseFont = True
        Me.lblPostRedLEDMax.Location = New System.Drawing.Point(104, 200)
        Me.lblPostRedLEDMax.Name = "lblPostRedLEDMax"
        Me.lblPostRedLEDMax.Size = New System.Drawing.Size(35, 16)
        Me.lblPostRedLEDMax.TabIndex = 99
        Me.lblPostRedLEDMax.Text = "MAX: "
        '
        'lblPostOrgLEDMax
        '
        Me.lblPostOrgLEDMax.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblPostOrgLEDMax.Appearance.Options.UseFont = True
        Me.lblPostOrgLEDMax.Location = New System.Drawing.Point(104, 148)
        Me.lblPostOrgLEDMax.Name = "lblPostOrgLEDMax"
        Me.lblPostOrgLEDMax.Size = New System.Drawing.Size(35, 16)
        Me.lblPostOrgLEDMax.TabIndex = 98
        Me.lblPostOrgLEDMax.Text = "MAX: "
        '
    End Sub

End Class
