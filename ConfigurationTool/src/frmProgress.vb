''' <summary>
''' Progress window whose Cancel button only raises CancelDownloadRequest for the owning code to act
''' on, rather than closing the window itself.
''' </summary>
Public Class frmProgress

    Public Event CancelDownloadRequest()
    Private KeepOpen As Boolean = True

    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub frmProgress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Vetoes every close request while KeepOpen stays True.
        e.Cancel = KeepOpen
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        RaiseEvent CancelDownloadRequest()

    End Sub
End Class
