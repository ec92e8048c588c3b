''' <summary>
''' The transceiver's end of a pseudo-terminal pair made by socat: Form1 opens Port as its serial
''' port, and the test reads what it sends and answers as the transceiver would.
''' </summary>
Public NotInheritable Class Radio
    Implements IDisposable

    Public ReadOnly Port As String = Path.Combine(Path.GetTempPath(), "icompc-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly socat As Process
    Private ReadOnly other As SerialPort

    Public Sub New()
        socat = Process.Start("socat", $"pty,raw,echo=0,link={Port} pty,raw,echo=0,link={Port}-radio")
        Dim deadline = Date.Now.AddSeconds(5)
        While Not File.Exists(Port) OrElse Not File.Exists(Port & "-radio")
            If Date.Now > deadline Then Throw New TimeoutException("socat made no pseudo-terminal")
            Thread.Sleep(20)
        End While
        other = New SerialPort(Port & "-radio")
        other.Open()
    End Sub

    ''' <summary>
    ''' Lets the form run (its timer too) until no byte comes for 200 ms, and returns the CI-V
    ''' frames that came, in hex, without the bytes that follow each FD. With a reply, it first
    ''' reads what came without letting the form run, then answers; the rest of the answer, if any,
    ''' comes after the form has run for 100 ms.
    ''' </summary>
    Public Function Frames(Optional reply As String = Nothing, Optional rest As String = Nothing) As String()
        Dim hex As New StringBuilder()
        If reply IsNot Nothing Then
            Thread.Sleep(200)
            ReadAll(hex)
            Write(reply)
            Thread.Sleep(50)
        End If
        Dim quiet = 0, pumped = 0
        While quiet < 10
            Application.DoEvents()
            Thread.Sleep(20)
            pumped += 1
            If pumped = 5 AndAlso rest IsNot Nothing Then Write(rest)
            quiet = If(ReadAll(hex), 0, quiet + 1)
        End While
        Return Regex.Matches(hex.ToString(), "FE FE (?:[0-9A-F]{2} )*?FD").Cast(Of Match)().Select(Function(m) m.Value).ToArray()
    End Function

    Private Sub Write(hex As String)
        Dim bytes = hex.Split(" "c).Select(Function(b) Convert.ToByte(b, 16)).ToArray()
        other.Write(bytes, 0, bytes.Length)
    End Sub

    Private Function ReadAll(hex As StringBuilder) As Boolean
        Dim any = other.BytesToRead > 0
        While other.BytesToRead > 0
            hex.Append(other.ReadByte().ToString("X2")).Append(" ")
        End While
        Return any
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        other.Close()
        socat.Kill()
        socat.WaitForExit()
        File.Delete(Port)
        File.Delete(Port & "-radio")
    End Sub
End Class
