' Arranca o QuameDor.exe compilado sob o Mono, como o programa que o chama, numa cópia própria da saída da compilação.
Public Class ArranqueTestes
    Implements IDisposable
    ''' <summary>
    ''' Each test instance gets its own temporary folder named by a fresh GUID, so tests never share
    ''' copied binaries, the rewritten config or the FTP folder; Dispose deletes it at the end.
    ''' </summary>
    Private ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly Processos As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(Pasta)
        Dim origem = AppDomain.CurrentDomain.BaseDirectory
        ' The pattern QuameDor.exe* also picks up files such as QuameDor.exe.config, which
        ' Servidor later edits, so changes stay in the copy and the build output is left
        ' untouched.
        For Each f In Directory.GetFiles(origem, "QuameDor.exe*").Concat(Directory.GetFiles(origem, "System.*.dll"))
            File.Copy(f, Path.Combine(Pasta, Path.GetFileName(f)))
        Next
    End Sub

    Private Function Iniciar(programa As String, argumentos As String) As Process
        Dim psi As New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False, .WorkingDirectory = Pasta}
        ' Sets Mono's path-mapping option for every process started here, including the FTP
        ' server.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p = Process.Start(psi)
        ' Every process is recorded so Dispose can kill it even when an assertion fails partway
        ' through a test.
        Processos.Add(p)
        Return p
    End Function

    Private Function Updater(argumentos As String) As Process
        Return Iniciar("mono", Path.Combine(Pasta, "QuameDor.exe") & " " & argumentos)
    End Function

    Private Function Xdotool(argumentos As String) As String
        Dim p = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim saida = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return saida.Trim()
    End Function

    Private Function Janela(titulo As String) As Boolean
        ' xdotool search --name treats the title as a regular expression and prints matching
        ' window ids, so empty output means no such window exists yet.
        Return Xdotool("search --name """ & titulo & """") <> ""
    End Function

    Private Shared Function Esperar(condicao As Func(Of Boolean)) As Boolean
        ' The deadline is 60 seconds, polled every 250 ms; it returns False instead of throwing,
        ' so callers wrap it in Assert.True.
        Dim fim = DateTime.Now.AddSeconds(60)
        Do Until condicao()
            If DateTime.Now > fim Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    ' Servidor FTP real (pyftpdlib) numa porta livre, com o login do programa; o config da cópia aponta para ele.
    Private Function Servidor() As String
        Dim pastaFtp = Directory.CreateDirectory(Path.Combine(Pasta, "ftp")).FullName
        ' Binding to port 0 makes the OS choose a free port, which is read and then released so
        ' pyftpdlib can bind to it.
        Dim livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        livre.Start()
        Dim porta = CType(livre.LocalEndpoint, Net.IPEndPoint).Port
        livre.Stop()
        Iniciar("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & porta & " -u ftp_update -P YOUR_FTP_PASSWORD -d " & pastaFtp)
        Dim config = Path.Combine(Pasta, "QuameDor.exe.config")
        File.WriteAllText(config, File.ReadAllText(config).Replace("Ftp://www.cyraren.com/", "ftp://127.0.0.1:" & porta & "/"))
        ' Each poll tries a TCP connection, so the updater is never started before the server
        ' accepts connections.
        Assert.True(Esperar(Function()
                                Try
                                    Using c As New Net.Sockets.TcpClient("127.0.0.1", porta)
                                        Return True
                                    End Using
                                Catch
                                    Return False
                                End Try
                            End Function))
        Return pastaFtp
    End Function

    <Theory>
    <InlineData("outro")>
    <InlineData("a b")>
    <InlineData("v20.UP.FILE")>
    Public Sub ArranqueErradoERecusado(argumentos As String)
        Updater(argumentos)
        ' Each malformed argument set must end on the window titled with the app name plus a
        ' version, and no download window may appear.
        Assert.True(Esperar(Function() Janela("^Cyraren - Update APP[0-9.]+$")))
        Assert.False(Janela("Descarregar"))
    End Sub

    <Fact>
    Public Sub ActualizacaoSubstituiFechaAAntigaEArrancaANova()
        Dim servido = Path.Combine(Servidor(), "Nova.exe")
        File.Copy(Path.Combine(Pasta, "QuameDor.exe"), servido) ' a nova versão: sem argumentos mostra a recusa
        Dim antiga = Path.Combine(Directory.CreateDirectory(Path.Combine(Pasta, "antiga")).FullName, "Nova.exe")
        ' The old version is /bin/sleep under the same file name, running for 600 seconds, so the
        ' test can see whether the updater ends it.
        File.Copy("/bin/sleep", antiga)
        Dim copiaAntiga = Iniciar(antiga, "600")
        Dim p = Updater("v20.UP.FILE Nova.exe")
        Assert.True(p.WaitForExit(60000))
        ' The downloaded file must match the served one byte for byte.
        Assert.Equal(File.ReadAllBytes(servido), File.ReadAllBytes(Path.Combine(Pasta, "Nova.exe")))
        Assert.True(copiaAntiga.HasExited)
        ' The new version, started without arguments, shows the same refusal window as the
        ' malformed cases.
        Assert.True(Esperar(Function() Janela("^Cyraren - Update APP[0-9.]+$")))
    End Sub

    <Fact>
    Public Sub FicheiroEmFaltaMostraOErroETermina()
        ' The server folder stays empty, so Nova.exe cannot be downloaded.
        Servidor()
        Dim p = Updater("v20.UP.FILE Nova.exe")
        Assert.True(Esperar(Function() Janela("^QuameDor$")))
        Assert.False(File.Exists(Path.Combine(Pasta, "Nova.exe")))
        ' Return is sent again on each poll because the key may arrive before the dialog exists or
        ' has focus; each poll waits up to one second for the exit.
        Assert.True(Esperar(Function()
                                Xdotool("search --name ^QuameDor$ windowfocus key Return")
                                Return p.WaitForExit(1000)
                            End Function))
    End Sub

    ' Termina, pelo seu id, cada processo que o teste arrancou e os que o programa arrancou a partir da pasta.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In Processos
            If Not p.HasExited Then p.Kill() : p.WaitForExit()
        Next
        ' pgrep -f matches whole command lines that contain the folder path, which catches
        ' processes the program started from its copy.
        Dim pgrep = Process.Start(New ProcessStartInfo("pgrep", "-f " & Pasta) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For Each id In pgrep.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Try
                ' Kill errors are ignored because a listed process may already have ended.
                Process.GetProcessById(CInt(id)).Kill()
            Catch
            End Try
        Next
        pgrep.WaitForExit()
        ' The folder is deleted last, after all processes are stopped.
        Directory.Delete(Pasta, True)
    End Sub
End Class
