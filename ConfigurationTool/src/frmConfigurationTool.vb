Imports System.ComponentModel

Public Class frmConfigurationTool

#Region "Member Objects"
    Protected Friend WithEvents m_CommsManager As CCommsManager
    Private WithEvents m_CommsBackgroundWorker As BackgroundWorker

    Private WithEvents m_UCActiveDevice As UCWidebandFailsafe
#End Region

    ''' <summary>
    ''' Returns the AEMdata logs folder if it exists, otherwise the Documents folder, always without
    ''' a trailing separator.
    ''' </summary>
    Public Function GetAEMdataLogFilePath() As String

        Dim path As String

        path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\GALRILOR\AEMdata\logs\"

        Try
            If Not IO.Directory.Exists(path) Then
                path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\"
            End If

        Catch ex As Exception
            path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\"
        End Try

        ' GetDirectoryName drops the trailing separator, so "...\Documents\GALRILOR\AEMdata\logs\"
        ' comes back as "...\Documents\GALRILOR\AEMdata\logs", and the fallback "...\Documents\"
        ' comes back as "...\Documents".
        Return IO.Path.GetDirectoryName(path)
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Set window size/position stuff here
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        ' Equal minimum and maximum sizes, together with MaximizeBox = False, fix the window at
        ' 800 x 600.
        Me.MaximumSize = New System.Drawing.Size(800, 600)
    End Sub

    Private Sub frmConfigurationTool_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Create CommsManager Instance
        m_CommsManager = New CCommsManager(True, Nothing)

        ' An empty SavePath is filled once with the log folder and persisted, so later runs keep
        ' any path already stored.
        If My.Settings.SavePath = "" Then
            My.Settings.SavePath = GetAEMdataLogFilePath()
            My.Settings.Save()
        End If

        'Determine device type 
        Select Case CType(m_CommsManager.ActiveDevice.DeviceType, CCommsManager.DeviceTypes)

            ' Only a wideband failsafe gets a faceplate; for any other type m_UCActiveDevice stays
            ' Nothing and the title is not changed.
            Case CWidebandFailsafe.DefinedDeviceType
                'The UserControl faceplate to use is based on the Device's type
                m_UCActiveDevice = New UCWidebandFailsafe()
                Exit Select
            Case Else
                m_UCActiveDevice = Nothing

        End Select

        If m_UCActiveDevice IsNot Nothing Then

            With m_UCActiveDevice
                .Parent = Me.panelMDI
                .Dock = DockStyle.Fill
                .Show()
                ' The title shows the connected device's name and the application version.
                Me.Text = "GALRILOR " & m_CommsManager.ActiveDevice.Name & " " & Application.ProductVersion.ToString
            End With
        End If

        'Start Background Task to check connection/communications status
        m_CommsBackgroundWorker = New BackgroundWorker
        m_CommsBackgroundWorker.WorkerSupportsCancellation = True
        m_CommsBackgroundWorker.WorkerReportsProgress = False
        m_CommsBackgroundWorker.RunWorkerAsync()

        'Trigger to manually check/set comms status indicators
        PiHandleStatusChange()

        'Toolbar update timer
        tmrRefresh.Interval = 100
        tmrRefresh.Enabled = False

        'Subscribe to Key Events
        Me.KeyPreview = True

    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick

    End Sub

#Region " Tools menu handlers "
    ''' <summary>
    ''' This item, Options and Update Firmware are enabled only while the device is connected and
    ''' has a faceplate, as set in PiHandleDeviceConnect.
    ''' </summary>
    Private Sub ResetAllToFactoryDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetAllToFactoryDefaultsToolStripMenuItem.Click
        CType(m_UCActiveDevice, IUCDevice).ResetToFactory()
    End Sub
    Private Sub SaveLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLogToolStripMenuItem.Click
        CType(m_UCActiveDevice, IUCDevice).SaveLoggedData()
    End Sub
#End Region
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'Dispose member objects
        PiShutdownAll()

    End Sub

#Region " Help menu handlers "
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click

        Dim frmShowAbout As frmAboutBox
        frmShowAbout = New frmAboutBox
        frmShowAbout.ShowDialog()
        frmShowAbout = Nothing
    End Sub
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' Mono's shell execute opens no URL, so away from Windows the desktop's opener takes it.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            System.Diagnostics.Process.Start("http://www.failsafe-vendor.example/")
        Else
            System.Diagnostics.Process.Start("xdg-open", "http://www.failsafe-vendor.example/")
        End If
    End Sub
#End Region

#Region " Device menu handlers "

    Private Sub DownloadStoredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(m_UCActiveDevice, IUCDevice).DownloadData()
    End Sub
    Private Sub UploadConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(m_UCActiveDevice, IUCDevice).UploadConfiguration()
    End Sub
    Private Sub DownloadConfigurationFromDeviceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(m_UCActiveDevice, IUCDevice).DownloadConfiguration()
    End Sub
#End Region

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        CType(m_UCActiveDevice, IUCDevice).ShowOptionsDialog()
    End Sub
    Private Sub ClearLoggedDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CType(m_UCActiveDevice, IUCDevice).ClearLoggedData()
    End Sub
    Private Sub PopulateGraphWithLiveDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any stored value other than "ON" toggles to "ON".
        If My.Settings.LivePopulate = "ON" Then
            My.Settings.LivePopulate = "OFF"
        Else
            My.Settings.LivePopulate = "ON"
        End If
        My.Settings.Save()
    End Sub
    Private Sub SaveIDCVsFlowAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub UpdateFirmwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateFirmwareToolStripMenuItem.Click
        CType(m_UCActiveDevice, IUCDevice).UpdateFirmware()
    End Sub

#Region " BG Worker "
    Private Sub m_CommsBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_CommsBackgroundWorker.DoWork

        'Name this background thread so we can perform exception handling based on this name
        If Threading.Thread.CurrentThread.Name Is Nothing Then
            Threading.Thread.CurrentThread.Name = "Comms BG Worker"
        End If

        ' Each 50 ms pass reconnects any device in DeviceList that has dropped, until CancelAsync
        ' is called.
        Do While Not CType(sender, BackgroundWorker).CancellationPending

            'Connect devices in DevicesList
            For Each dev As IDevice In m_CommsManager.DeviceList
                If Not dev.IsConnected Then
                    dev.Connect()
                End If
            Next

            'If active device is connected, then dispatch pending comms
            If m_CommsManager.ActiveDevice.IsConnected Then
                ' Queued transmit data is only written while the active device is connected;
                ' otherwise it stays queued.
                m_CommsManager.WriteTxFIFO()
            End If

            'Sleep
            System.Threading.Thread.Sleep(50)

        Loop

        'Shut down this worker if requested
        If CType(sender, BackgroundWorker).CancellationPending Then
            ' Marks the worker's result as cancelled, since the loop only exits on a cancellation
            ' request.
            e.Cancel = True
        End If

    End Sub
#End Region

#Region " Indicator refreshing sub routines "
    Private Sub PiHandleDeviceDisconnect()
        'Update toolbar and menu controls when the device disconnects
        tslblConnectionStatus.Text = "Disconnected"
        If My.Resources._stop IsNot Nothing Then
            tslblConnectionStatus.Image = My.Resources._stop
        End If
        OptionsToolStripMenuItem.Enabled = False
        UpdateFirmwareToolStripMenuItem.Enabled = False
        ResetAllToFactoryDefaultsToolStripMenuItem.Enabled = False
        tslblCurrentDevice.Text = "None"
        ' Blocks style stops the marquee animation to show that no link is active.
        tsProgress.Style = ProgressBarStyle.Blocks
    End Sub
    Private Sub PiHandleDeviceConnect()

        'Update toolbar and menu controls when the device connects
        tslblConnectionStatus.Text = "Connected"
        If My.Resources.go IsNot Nothing Then
            tslblConnectionStatus.Image = My.Resources.go
        End If
        OptionsToolStripMenuItem.Enabled = m_UCActiveDevice IsNot Nothing
        UpdateFirmwareToolStripMenuItem.Enabled = m_UCActiveDevice IsNot Nothing
        ResetAllToFactoryDefaultsToolStripMenuItem.Enabled = m_UCActiveDevice IsNot Nothing
        tslblCurrentDevice.Text = m_CommsManager.ActiveDevice.Name & " - Firmware : " & m_CommsManager.ActiveDevice.Version
        tsProgress.Style = ProgressBarStyle.Marquee
    End Sub
    Private Delegate Sub m_StatusChangedDelegate()
    Private Sub PiHandleStatusChange() Handles m_CommsManager.StatusChanged
        If m_CommsManager.ActiveDevice.IsConnected Then
            ' Invoke runs the indicator update on the UI thread; from Load it is already on that
            ' thread and runs at once.
            Dim StatusDelegate As m_StatusChangedDelegate = AddressOf PiHandleDeviceConnect
            Me.Invoke(StatusDelegate)
        Else
            Dim StatusDelegate As m_StatusChangedDelegate = AddressOf PiHandleDeviceDisconnect
            Me.Invoke(StatusDelegate)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Order matters: the worker is cancelled and the device disconnected before the faceplate and
    ''' form are disposed, because the worker loop uses m_CommsManager on every pass.
    ''' </summary>
    Private Sub PiShutdownAll()

        ' Stop the comms BG thread from checking for new devices
        m_CommsBackgroundWorker.CancelAsync()
        ' 150 ms spans about three of the worker's 50 ms passes, so the loop can see
        ' CancellationPending before the worker is disposed.
        System.Threading.Thread.Sleep(150)
        m_CommsBackgroundWorker.Dispose()
        m_CommsBackgroundWorker = Nothing
        ' Only now, so that the worker's loop cannot connect the device again.
        m_CommsManager.ActiveDevice.Disconnect()

        'Shut down the UserControl faceplates (m_UCActiveDevice)
        If m_UCActiveDevice IsNot Nothing Then m_UCActiveDevice.Dispose()
        m_UCActiveDevice = Nothing

        ' Close the main form
        Me.Dispose()
    End Sub

End Class
