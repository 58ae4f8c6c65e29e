' Stand-in for the REP time clock, a device that is not rebuilt. Started as
' REP <port> <folder> [host], it polls the server at http://<host>:<port>/ (127.0.0.1 unless told
' another host) about once a second, applies each command to its memory, kept as text files in the
' folder, and answers: datahora.txt (the date and time), empresa.txt (the company, a field a line),
' funcionarios.txt and biometrias.txt (a record a line, one per PIS) and marcacoes.txt (the punches
' it holds, in its own record layout: NSR in 9 digits, type, date, time, PIS).

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Module REP

    Private pasta As String

    Sub Main(args As String())
        Dim url As String = "http://" & If(args.Length > 2, args(2), "127.0.0.1") & ":" & args(0) & "/"
        pasta = args(1)
        Directory.CreateDirectory(pasta)
        Using web As New WebClient With {.Encoding = Encoding.UTF8}
            Do
                Try
                    Dim linhas As String() = web.DownloadString(url).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    If linhas.Length > 0 Then
                        Dim cabecalho As String() = linhas(0).Split(" "c)
                        web.UploadString(url & cabecalho(0), Executa(cabecalho(1), linhas.Skip(1).ToArray()))
                        Continue Do
                    End If
                Catch ex As WebException
                End Try
                Thread.Sleep(1000)
            Loop
        End Using
    End Sub

    Private Function Executa(comando As String, registros As String()) As String
        Select Case comando
            Case "EnviarDataHora"
                File.WriteAllLines(Arquivo("datahora.txt"), registros)
            Case "EnviarEmpresa"
                File.WriteAllLines(Arquivo("empresa.txt"), registros(0).Split(vbTab(0)))
            Case "EnviarFuncionarios"
                GravaPorPIS("funcionarios.txt", registros)
            Case "EnviarBiometrias"
                GravaPorPIS("biometrias.txt", registros)
            Case "ExcluirFuncionarios"
                Dim atuais As String() = Le("funcionarios.txt")
                Dim excluir As String() = registros.Select(AddressOf PIS).ToArray()
                If excluir.Any(Function(p) Not atuais.Any(Function(a) PIS(a) = p)) Then Return "ERRO"
                File.WriteAllLines(Arquivo("funcionarios.txt"), atuais.Where(Function(a) Not excluir.Contains(PIS(a))))
            Case "ReceberMarcacoes"
                Return "OK" & vbLf & String.Join(vbLf, Le("marcacoes.txt").Where(Function(m) CLng(m.Substring(0, 9)) > CLng(registros(0))))
            Case "ReceberBiometrias"
                Return "OK" & vbLf & String.Join(vbLf, Le("biometrias.txt"))
            Case Else
                Return "ERRO"
        End Select
        Return "OK"
    End Function

    Private Function Arquivo(nome As String) As String
        Return Path.Combine(pasta, nome)
    End Function

    Private Function Le(nome As String) As String()
        If Not File.Exists(Arquivo(nome)) Then Return {}
        Return File.ReadAllLines(Arquivo(nome)).Where(Function(l) l.Trim() <> "").ToArray()
    End Function

    Private Function PIS(registro As String) As String
        Return registro.Split(vbTab(0)).FirstOrDefault(Function(c) c.StartsWith("PIS=")).Substring(4)
    End Function

    ' Adds each record, replacing the one held with the same PIS.
    Private Sub GravaPorPIS(nome As String, registros As String())
        Dim novos As String() = registros.Select(AddressOf PIS).ToArray()
        File.WriteAllLines(Arquivo(nome), Le(nome).Where(Function(a) Not novos.Contains(PIS(a))).Concat(registros))
    End Sub

End Module
