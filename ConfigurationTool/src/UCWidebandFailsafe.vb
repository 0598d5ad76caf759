' Declares part of a user control that shows device data. It holds DevExpress labels and disposal
' of the component container. Per-instance fields hold drag state for a chart point, and fixed
' limits set the pressure, vacuum, air-fuel ratio and lambda display scales. A Win32 import hides
' a window's caret.
Imports GALRILOR.Emerald4
Imports GALRILOR.USB
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports DevExpress.XtraGauges

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UCWidebandFailsafe
    Inherits System.Windows.Forms.UserControl
    Implements IUCDevice

#Region "Controls"

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPostRedLEDMax As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPostOrgLEDMax As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGrnLEDMax As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreOrgLEDMax As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPostRedLEDMin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGrnLEDMin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPostOrgLEDMin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreOrgLEDMin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreRedLEDMax As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreRedLEDMin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblChartCount As System.Windows.Forms.Label

#End Region 'Controls

    'UserControl overrides dispose to clean up the component list, its timers among them.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base UserControl disposal run even if disposing the container
        ' throws. The container is disposed only when disposing is True, as in an explicit Dispose
        ' call, and not during finalization.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Other Declarations"

    ''' <summary>
    ''' These fields start as Nothing or zero until assigned and keep their values between event
    ''' calls on the same control.
    ''' </summary>
    Private m_strDragPointText As String
    Private m_PointIndex As Integer
    Private m_DragPointXValue As Single
    Private m_DragPointYValue As Single
    Private m_eInitialDragLocation As MouseEventArgs

    ''' <summary>
    ''' The PSI display scale spans -8 to 32, a width of 40, while the bar scale spans -0.6 to 2.4,
    ''' a width of 3.0.
    ''' </summary>
    Private Const m_TYPICALMAXDISPLAYEDPRESSURE_PSI As Integer = 30
    Private Const m_MAXDISPLAYEDPRESSURE_PSI As Integer = 32
    Private Const m_MINDISPLAYEDPRESSURE_PSI As Integer = -8
    Private Const m_TYPICALMAXDISPLAYEDPRESSURE_BAR As Integer = 3
    Private Const m_MAXDISPLAYEDPRESSURE_BAR As Single = 2.4!
    Private Const m_MINDISPLAYEDPRESSURE_BAR As Single = -0.6!
    Private Const m_TYPICALMAXDISPLAYEDPRESSURE_VAC As Integer = 0
    Private Const m_MAXDISPLAYEDPRESSURE_VACInHg As Integer = 0
    ''' <summary>
    ''' Both vacuum scales end at 0 and reach down to -30 inHg or -1 bar.
    ''' </summary>
    Private Const m_MINDISPLAYEDPRESSURE_VACInHg As Integer = -30
    Private Const m_MAXDISPLAYEDPRESSURE_VACBar As Integer = 0
    Private Const m_MINDISPLAYEDPRESSURE_VACBar As Integer = -1

    Private Const m_TYPICALMAXDISPLAYEDAFR As Single = 18.5!
    Private Const m_MAXDISPLAYEDAFR As Single = 18.5!
    Private Const m_MINDISPLAYEDAFR As Single = 8.0!
    ''' <summary>
    ''' The lambda limits equal the AFR limits divided by about 14.7 (18.5/14.7≈1.2585,
    ''' 8.0/14.7≈0.5442), so both scales cover the same mixture range.
    ''' </summary>
    Private Const m_TYPICALMAXDISPLAYEDLAMBDA As Single = 1.2585!
    Private Const m_MAXDISPLAYEDLAMBDA As Double = 1.2585
    Private Const m_MINDISPLAYEDLAMBDA As Double = 0.544217

    Private Const m_MAXCHARTPOINTS As Integer = 5000

    Private Const m_MAXCLICKDISTANCE As Integer = 250
    Private Const m_MAXPAGECOUNT As Integer = 15104
    Private m_barGraphChanged As Byte


    ''' <summary>
    ''' The two offsets sum to 1.0, and 0.19999999 equals 0.2 within Single precision.
    ''' </summary>
    Private Const m_LEDBarGraphMaxOffset As Single = 0.8!
    Private Const m_LEDBarGraphMinOffset As Single = 0.19999999!

    ''' <summary>
    ''' Win32 user32 call that hides the text caret of the window whose handle is passed.
    ''' </summary>
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As Integer) As Integer

#End Region 'Other Declarations

End Class
