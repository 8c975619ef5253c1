''' <summary>
''' Options dialog that ticks its check box on open when the shared strTokumeiMode is "1", and on OK
''' writes "1" or "0" back from the box before calling Put_Sys. Cancel closes without touching the
''' flag.
''' </summary>
Public Class frmOption

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lngSaveResult As Integer
        If chkTokumei.Checked = True Then
            strTokumeiMode = "1"
        Else
            strTokumeiMode = "0"
        End If
        lngSaveResult = Put_Sys()
        Me.Close()
    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        If strTokumeiMode = "1" Then
            chkTokumei.Checked = True
        End If
    End Sub
End Class
