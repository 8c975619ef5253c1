''' <summary>
''' Edits basORCA's five connection fields. Load copies them into the boxes. OK trims every value
''' but the password, stores them and writes them to the INI file through Put_Sys_ORCA2. Cancel
''' closes without changing anything.
''' </summary>
Public Class frmORCASetting2_2

    Private Sub frmORCASetting2_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtIPAddress.Text = strORCAIPAddress
        Me.txtPort.Text = strORCAPort
        Me.txtDBName.Text = strORCADBName
        Me.txtUser.Text = strORCAUser
        Me.txtPassword.Text = strORCAPassword
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' 保存
        Dim lngSaveResult As Integer
        strORCAIPAddress = Me.txtIPAddress.Text.Trim
        strORCAPort = Me.txtPort.Text.Trim
        strORCADBName = Me.txtDBName.Text.Trim
        strORCAUser = Me.txtUser.Text.Trim
        ' The password keeps any leading and trailing spaces.
        strORCAPassword = Me.txtPassword.Text
        lngSaveResult = Put_Sys_ORCA2()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
