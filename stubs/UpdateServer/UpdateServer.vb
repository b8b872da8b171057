' Stand-in for the author's web site, which these machines cannot reach. It serves the published
' version text that Form1.rbCheckForUpdate reads: "UpdateServer PORT VERSION" answers a GET of
' /ver/ver_evcalc.html with VERSION and any other path with 404, until it is stopped. The program
' reaches it as a proxy (http_proxy=http://127.0.0.1:PORT), so requests arrive with the site's
' full address and are taken on every host name.
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module UpdateServer

  Sub Main(ByVal sArgs() As String)
    Start(CInt(sArgs(0)), sArgs(1))
    Thread.Sleep(Timeout.Infinite)
  End Sub

  'serve sVersion on iPort on a background thread until the returned listener is stopped
  Public Function Start(ByVal iPort As Integer, ByVal sVersion As String) As HttpListener
    Dim oListener As New HttpListener
    oListener.Prefixes.Add("http://*:" & iPort & "/")
    oListener.Start()
    Dim oThread As New Thread(Sub() Serve(oListener, sVersion))
    oThread.IsBackground = True
    oThread.Start()
    Return oListener
  End Function

  Private Sub Serve(ByVal oListener As HttpListener, ByVal sVersion As String)
    Dim aBody() As Byte
    Try
      Do
        Dim oContext As HttpListenerContext = oListener.GetContext()
        If oContext.Request.Url.AbsolutePath = "/ver/ver_evcalc.html" Then
          aBody = Encoding.ASCII.GetBytes(sVersion)
        Else
          oContext.Response.StatusCode = 404
          aBody = New Byte() {}
        End If
        oContext.Response.ContentLength64 = aBody.Length
        oContext.Response.OutputStream.Write(aBody, 0, aBody.Length)
        oContext.Response.Close()
      Loop
    Catch
      'the listener was stopped
    End Try
  End Sub

End Module
