''' <summary>
''' Fills the about box from the assembly attributes and borrows the main form's icon; the version
''' appears as Ver- followed by the four-part version number, and OK just closes the box.
''' </summary>
Public Class frmAbout2

    Private Sub frmAbout2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Me.lblTitle.Text = My.Application.Info.Title
        Me.lblVersion.Text = "Ver-" & My.Application.Info.Version.ToString()
        Me.lblCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
