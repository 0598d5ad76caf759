''' <summary>
''' Device picker built around the CCommsManager given to the constructor. On load,
''' ConnectedDeviceCount picks one of three paths: offline work, automatic choice of a single
''' connected device, or a combo of device names for the user. The caller reads SelectedDevice after
''' the dialog returns OK.
''' </summary>
Public Class frmSelectDevice

    ''' <summary>
    ''' Stays Nothing until the load logic or a committed combo selection sets it.
    ''' </summary>
    Private m_SelectedDevice As String = Nothing
    Private m_CommsManager As CCommsManager = Nothing

#Region "Properties"
    ReadOnly Property SelectedDevice() As String
        Get
            Return m_SelectedDevice
        End Get
    End Property
#End Region

    Public Sub New(ByRef CommsManager As CCommsManager)
        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            Me.m_CommsManager = CommsManager
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmSelectDevice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Any Devices enumerated , if so add their names to the combobox
        Dim iDeviceCount As Integer = m_CommsManager.ConnectedDeviceCount
        ' With no connected devices, the names in DeviceList are listed for offline work and the
        ' first one is preselected.
        If iDeviceCount = 0 Then

            Me.cmdConnect.Text = "Work Offline"

            ' Add all the device names to the box
            For Each Device As IDevice In m_CommsManager.DeviceList
                Me.cboDevices.Items.Add(Device.Name)
            Next

            Me.cboDevices.SelectedIndex = 0
            m_SelectedDevice = Me.cboDevices.Text
            Me.cmdConnect.Enabled = True

            ' When only one name is listed there is nothing to choose, so setting DialogResult
            ' accepts it without user input.
            If cboDevices.Items.Count = 1 Then
                m_SelectedDevice = Me.cboDevices.SelectedItem
                DialogResult = DialogResult.OK
            End If

        ElseIf iDeviceCount = 1 Then
            Me.cmdConnect.Text = "Connect"
            ' Exactly one connected device becomes the selection at once, and the combo stays
            ' empty.
            Dim Device As IDevice = m_CommsManager.DeviceList(0)
            m_SelectedDevice = Device.Name
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.cmdConnect.Text = "Connect"

            ' With two or more devices, the selection comes only from the combo handler below.
            For Each Device As IDevice In m_CommsManager.DeviceList
                Me.cboDevices.Items.Add(Device.Name)
            Next

        End If

    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        ' The device name was already stored by the load logic or the combo handler.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cboDevices_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDevices.SelectionChangeCommitted

        ' In Visual Basic a Nothing item compares equal to "", so having no item selected also
        ' disables Connect.
        If cboDevices.SelectedItem = "" Then
            cmdConnect.Enabled = False
        Else
            m_SelectedDevice = cboDevices.Text
            cmdConnect.Enabled = True
        End If

    End Sub

End Class
