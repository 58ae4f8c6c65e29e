' Stand-in for the ZalsavelHttp library, which talks to the REP time clock and can't be had.
' The REP connects to this computer: a GET on Porta hands it the pending command as a line
' "<id> <command>" and its data, one record a line; the REP answers with a POST to /<id> whose
' first line is OK or ERRO and whose other lines are the records it returns. A record is
' name=value fields separated by tabs.

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class ZalsavelHttp

    Public Enum ResultadoComunicacao
        OK
        ErroAoExecutarAcao
        ComunicacaoCancelada
        TimeoutComunicacao
        PortaEmUso
        PlataformaNaoSuportada
        ErroDesconhecido
    End Enum

    Public Class ServidorAplicacao
        Public Senha, Porta, ComCriptografia, IP, Host As String
    End Class

    Public Class REP
        Public Mascara, Gateway, DNS, DHCP, IP As String
    End Class

    Public Class Empresa
        Public Tipo, CNPJouCPF, CEI, RazaoSocial, Local, Identificador, SenhaMenu As String
        Public ServidorAplicacao As ServidorAplicacao
        Public REP As REP
    End Class

    Public Class Funcionarios
        Public PIS, Nome, ID, Passwd, CodBarras, MiFareDado, BioDados As String
    End Class

    Public Class FuncionariosExcluir
        Public PIS As String
    End Class

    Public Porta As Integer

    Private listener As HttpListener
    Private falha As ResultadoComunicacao = ResultadoComunicacao.OK
    Private ReadOnly trava As New Object
    Private id As Integer
    Private comando As String
    Private resposta As String()
    Private cancelado As Boolean

    Public Sub InicializarThread()
        Try
            If Not HttpListener.IsSupported Then Throw New PlatformNotSupportedException()
            listener = New HttpListener()
            listener.Prefixes.Add("http://+:" & Porta & "/")
            listener.Start()
            Dim t As New Thread(AddressOf Atende) With {.IsBackground = True}
            t.Start()
        Catch ex As PlatformNotSupportedException
            falha = ResultadoComunicacao.PlataformaNaoSuportada
        Catch ex As ComponentModel.Win32Exception
            ' HttpListenerException and SocketException: the port is held by another program.
            falha = ResultadoComunicacao.PortaEmUso
        Catch ex As Exception
            falha = ResultadoComunicacao.ErroDesconhecido
        End Try
    End Sub

    Public Sub FinalizarThread()
        If listener IsNot Nothing AndAlso listener.IsListening Then listener.Close()
    End Sub

    Public Sub Cancelar()
        cancelado = True
    End Sub

    Private Sub Atende()
        Do While listener.IsListening
            Try
                Dim ctx As HttpListenerContext = listener.GetContext()
                Dim texto As String = ""
                SyncLock trava
                    If ctx.Request.HttpMethod = "POST" Then
                        Using sr As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                            Dim lidas As String() = Linhas(sr.ReadToEnd())
                            If comando IsNot Nothing AndAlso ctx.Request.Url.AbsolutePath = "/" & id Then
                                resposta = lidas
                                comando = Nothing
                            End If
                        End Using
                    ElseIf comando IsNot Nothing Then
                        texto = comando
                    End If
                End SyncLock
                Dim dados As Byte() = Encoding.UTF8.GetBytes(texto)
                ctx.Response.OutputStream.Write(dados, 0, dados.Length)
                ctx.Response.Close()
            Catch ex As ObjectDisposedException
                Exit Do
            Catch ex As Exception
            End Try
        Loop
    End Sub

    Private Shared Function Linhas(texto As String) As String()
        Return texto.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ' Queues the command and waits until the REP answers it, the user cancels or 30 seconds pass.
    Private Function Executar(nome As String, registros As IEnumerable(Of String), ByRef retorno As String()) As ResultadoComunicacao
        If falha <> ResultadoComunicacao.OK Then Return falha
        Try
            SyncLock trava
                id += 1
                resposta = Nothing
                comando = id & " " & nome & vbLf & String.Join(vbLf, registros)
            End SyncLock
            Dim limite As Date = Now.AddSeconds(30)
            Do
                SyncLock trava
                    If resposta IsNot Nothing Then
                        retorno = resposta.Skip(1).ToArray()
                        Return If(resposta.FirstOrDefault() = "OK", ResultadoComunicacao.OK, ResultadoComunicacao.ErroAoExecutarAcao)
                    End If
                End SyncLock
                If cancelado Then
                    cancelado = False
                    Return ResultadoComunicacao.ComunicacaoCancelada
                End If
                If Now > limite Then Return ResultadoComunicacao.TimeoutComunicacao
                Thread.Sleep(100)
            Loop
        Catch ex As Exception
            Return ResultadoComunicacao.ErroDesconhecido
        Finally
            SyncLock trava
                comando = Nothing
            End SyncLock
        End Try
    End Function

    ' The fields that are set, those of a nested class prefixed by its field's name.
    Private Shared Function Registro(obj As Object, Optional prefixo As String = "") As String
        Dim campos As New List(Of String)
        For Each campo As Reflection.FieldInfo In obj.GetType().GetFields()
            Dim valor As Object = campo.GetValue(obj)
            If TypeOf valor Is String Then
                campos.Add(prefixo & campo.Name & "=" & CStr(valor))
            ElseIf valor IsNot Nothing Then
                campos.Add(Registro(valor, campo.Name & "."))
            End If
        Next
        Return String.Join(vbTab, campos)
    End Function

    Public Function EnviarDataHora() As ResultadoComunicacao
        Return Executar("EnviarDataHora", {Now.ToString("ddMMyyyyHHmmss")}, Nothing)
    End Function

    Public Function EnviarEmpresa(empresa As Empresa) As ResultadoComunicacao
        Return Executar("EnviarEmpresa", {Registro(empresa)}, Nothing)
    End Function

    Public Function EnviarFuncionarios(funcionarios As Funcionarios()) As ResultadoComunicacao
        Return Executar("EnviarFuncionarios", funcionarios.Select(Function(f) Registro(f)), Nothing)
    End Function

    Public Function ExcluirFuncionarios(funcionarios As FuncionariosExcluir()) As ResultadoComunicacao
        Return Executar("ExcluirFuncionarios", funcionarios.Select(Function(f) Registro(f)), Nothing)
    End Function

    ' The punch records after ultimoNSR, in the REP's own record layout.
    Public Function ReceberMarcacoes(ultimoNSR As Long, ByRef marcacoes As String()) As ResultadoComunicacao
        Return Executar("ReceberMarcacoes", {ultimoNSR.ToString()}, marcacoes)
    End Function

    Public Function ReceberBiometrias(ByRef funcionarios As Funcionarios()) As ResultadoComunicacao
        Dim registros As String() = Nothing
        Dim ret As ResultadoComunicacao = Executar("ReceberBiometrias", {}, registros)
        If ret = ResultadoComunicacao.OK Then
            funcionarios = registros.Select(
                Function(r)
                    Dim f As New Funcionarios()
                    For Each par As String() In r.Split(vbTab(0)).Select(Function(c) c.Split({"="c}, 2))
                        GetType(Funcionarios).GetField(par(0))?.SetValue(f, par(1))
                    Next
                    Return f
                End Function).ToArray()
        End If
        Return ret
    End Function

    Public Function EnviarBiometrias(funcionarios As Funcionarios()) As ResultadoComunicacao
        Return Executar("EnviarBiometrias", funcionarios.Select(Function(f) Registro(f)), Nothing)
    End Function

End Class
