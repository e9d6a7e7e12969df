''' <summary>
''' A card reader on COM port N: socat joins DIR/COMN, which the stand-in opens, to DIR/MSRN, where
''' a swipe is written. SIGCARD_PORTS points the stand-in at DIR.
''' </summary>
Public NotInheritable Class Reader
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly swipePath As String
    Private ReadOnly socat As Process

    Public Sub New(ByVal port As Integer)
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("SIGCARD_PORTS", folder)
        swipePath = Path.Combine(folder, "MSR" & port)
        socat = Process.Start("socat", "pty,raw,echo=0,link=" & folder & "/COM" & port & " pty,raw,echo=0,link=" & swipePath)
        Until(Function() File.Exists(swipePath) And File.Exists(Path.Combine(folder, "COM" & port)))
    End Sub

    Public Sub Swipe(ByVal data As String)
        Using stream As New FileStream(swipePath, FileMode.Open, FileAccess.Write)
            Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(data)
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    ''' <summary>Pumps the form's messages until the condition holds, for 10 seconds at most.</summary>
    Public Shared Sub Until(ByVal condition As Func(Of Boolean))
        Dim i As Integer = 0
        While i < 500 And Not condition()
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
            i += 1
        End While
        Assert.True(condition())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        socat.WaitForExit()
        Directory.Delete(folder, True)
    End Sub
End Class
