''' <summary>
''' Acts as the updater's entry point: it copies the command-line arguments into a list and opens
''' the download form only when exactly two are given and the first equals the fixed token, passing
''' the second as the file name to fetch. Every other argument shape ends with an error message box
''' and no download.
''' </summary>
Module Arranque
    Public Sub Main()
        Dim VerApp As String = ""
        Dim Titulo As String = "Cyraren - Update APP"
        Dim arrArgumentos As New ArrayList()
        ' Builds Major.Minor.Build, e.g. 2.1.5, which is appended straight after the title with no
        ' separator.
        VerApp = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
        Try
            For nArg As Integer = 0 To My.Application.CommandLineArgs.Count - 1
                arrArgumentos.Add(My.Application.CommandLineArgs.Item(nArg))
            Next
            If arrArgumentos.Count = 2 Then
                If arrArgumentos.Item(0) = "v20.UP.FILE" And arrArgumentos.Count = 2 Then
                    Dim frUp As New frMain(arrArgumentos.Item(1).ToString)
                    frUp.ShowDialog()
                    frUp.Close()
                    Exit Sub
                Else
                    MsgBox(My.Application.Info.ProductName & " - Parametros incompletos.", MsgBoxStyle.Critical, Titulo & VerApp)
                End If
            Else
                ' Reached with one argument or three or more; a leading token, e.g. "v20.UP.FILE"
                ' alone, skips this branch and shows message (2) instead of (1).
                If arrArgumentos.Count = 0 OrElse arrArgumentos.Item(0) <> "v20.UP.FILE" Then
                    MsgBox(My.Application.Info.ProductName & " - Acesso não autorizado(1)", MsgBoxStyle.Critical, Titulo & VerApp)
                    Exit Sub
                End If
                MsgBox(My.Application.Info.ProductName & " - Acesso não autorizado(2)", MsgBoxStyle.Critical, Titulo & VerApp)
            End If
        Catch e As Exception
            MsgBox("MAIN (Erro):" & e.Message, MsgBoxStyle.Critical, "Cyraren - Update APP" & VerApp)
        End Try
    End Sub
End Module
