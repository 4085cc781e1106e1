''' <summary>
''' Downloads one named file from the server address in settings and puts it in place of the local
''' copy. Load prepares the labels and progress bar and starts a timer; its first tick disables the
''' timer and starts the asynchronous download into Tmp.exe in the startup folder. Progress events
''' update the bar and size label, and on success the completion handler ends every process named
''' after the file, copies Tmp.exe over it and launches it.
''' </summary>
Public Class frMain
    Private wc As Net.WebClient
    Private MyFile As String
    Public Sub New(sFileCopy As String)
        ' Esta chamada é requerida pelo designer.
        InitializeComponent()
        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.MyFile = sFileCopy
    End Sub
    Private Sub frMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        wc = New System.Net.WebClient
        Label1.Text = " Descarregar o ficheiro [" + MyFile + "]"
        Msg.Text = "..."
        barra.Maximum = 0
        barra.Maximum = 100
        barra.Value = 0
        Me.Timer1.Enabled = True
    End Sub
    Private Sub Descarregar()
        Dim credm As System.Net.NetworkCredential = New System.Net.NetworkCredential("ftp_update", "YOUR_FTP_PASSWORD")
        ' Handlers are attached on every call; the timer switching itself off on its first tick
        ' keeps this to one call per form.
        AddHandler wc.DownloadProgressChanged, AddressOf BarraChange
        AddHandler wc.DownloadFileCompleted, AddressOf terminou
        Try
            wc.Credentials = credm
            wc.DownloadFileAsync(New Uri(My.Settings.ServidorFTP + MyFile), Application.StartupPath + "\Tmp.exe")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Copiar executável")
        End Try
    End Sub
    Private Sub BarraChange(sender As Object, e As Net.DownloadProgressChangedEventArgs)
        barra.Value = e.ProgressPercentage
        ' Integer division truncates, e.g. 5000 bytes received shows as 4Kb.
        Msg.Text = "( " & (e.BytesReceived \ 1024) & "Kb de " & (e.TotalBytesToReceive \ 1024) & ")"
    End Sub
    Private Sub terminou(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        If e.Error Is Nothing Then
            'OK
            'Fechar o exe do SS
            KillProcesso(IO.Path.GetFileNameWithoutExtension(MyFile))
            'Copiar
            FileCopy(Application.StartupPath + "\Tmp.exe", Application.StartupPath + "\" + MyFile)
            ' Launches the new copy without waiting for it to exit.
            Shell(Application.StartupPath + "\" + MyFile, AppWinStyle.NormalFocus, False)
            Me.Hide()
            Exit Sub
        End If
        Try
            MsgBox(e.Error.ToString)
        Catch et As Exception
            MsgBox(e.ToString)
        End Try
        Me.Hide()
    End Sub
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        Descarregar()
    End Sub
    Private Sub KillProcesso(sNome As String)
        Dim Proc As System.Diagnostics.Process
        Dim lProcesses() As System.Diagnostics.Process

        ' Process names carry no extension, so a file "App.exe" is matched as "App".
        lProcesses = System.Diagnostics.Process.GetProcessesByName(sNome)
        For Each Proc In lProcesses
            Proc.Kill()
        Next

    End Sub
End Class
