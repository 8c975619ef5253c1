' ヘルプ: バージョン情報、更新確認、ダウンロード
Public Class HelpTests
    Implements IDisposable

    Private ReadOnly listener As New Net.HttpListener
    Private ReadOnly strBase As String
    ''' <summary>
    ''' Built the same way frmAbout2 builds its label, from frmMain's assembly version.
    ''' </summary>
    Private ReadOnly strVersion As String = "Ver-" & GetType(frmMain).Assembly.GetName().Version.ToString()
    ''' <summary>
    ''' Read at each request, so a test can change the page between calls.
    ''' </summary>
    Private strPage As String

    ' 127.0.0.1 の空きポートで更新ページと exe を返す（ほかは 404）
    Public Sub New()
        ' Port 0 lets the system pick a free port. The TCP listener is stopped at once so that
        ' HttpListener can bind that port.
        Dim tcp As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tcp.Start()
        strBase = "http://127.0.0.1:" & CType(tcp.LocalEndpoint, Net.IPEndPoint).Port & "/"
        tcp.Stop()
        listener.Prefixes.Add(strBase)
        listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     ' Serves one request at a time until Dispose closes the
                                     ' listener. Closing makes GetContext throw, which ends the
                                     ' loop.
                                     While listener.IsListening
                                         Dim ctx As Net.HttpListenerContext
                                         Try
                                             ctx = listener.GetContext()
                                         Catch ex As Exception
                                             Exit While
                                         End Try
                                         Dim bytes As Byte() = Nothing
                                         If ctx.Request.Url.AbsolutePath = "/update/ORCA_Shinryo_Search.html" Then bytes = Text.Encoding.GetEncoding(932).GetBytes(strPage)
                                         ' The exe path returns four fixed bytes, and every other
                                         ' path gets 404.
                                         If ctx.Request.Url.AbsolutePath = "/update/ORCA_Shinryo_Search.exe" Then bytes = {77, 90, 1, 2}
                                         If bytes Is Nothing Then ctx.Response.StatusCode = 404 Else ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                         ctx.Response.Close()
                                     End While
                                 End Sub)
        ' Points the global update URL at this local server.
        strUpdateURL = strBase & "update/ORCA_Shinryo_Search.html"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub

    <Fact>
    Sub Check_Update_compares_the_served_version()
        ' Expects True, with strUpdate_Version set, for a page naming Ver-9.8.7.6. Expects False
        ' for a page naming this build's own version.
        strPage = "<html><body>Ver-9.8.7.6 は最新版です。</body></html>"
        Assert.True(Check_Update())
        Assert.Equal("Ver-9.8.7.6", strUpdate_Version)
        strPage = "<html><body>" & strVersion & " は最新版です。</body></html>"
        Assert.False(Check_Update())
    End Sub

    <Fact>
    Sub Download_fetches_a_file_or_returns_the_error()
        Dim strFile = IO.Path.GetTempFileName()
        Assert.Equal("", DownLoadFile_VBOnly(strBase & "update/ORCA_Shinryo_Search.exe", strFile))
        Assert.Equal(New Byte() {77, 90, 1, 2}, IO.File.ReadAllBytes(strFile))
        ' A missing file gives the error message, which contains the 404 status.
        Assert.Contains("404", DownLoadFile_VBOnly(strBase & "update/missing.exe", strFile))
        IO.File.Delete(strFile)
    End Sub

    <Fact>
    Sub About_shows_the_version()
        Using frm As New frmAbout2
            frm.Show()
            Assert.Equal(strVersion, frm.lblVersion.Text)
        End Using
    End Sub

End Class
