Imports System.IO
Imports System.Net
Imports System.Text
Imports Xunit

Public Class EnvTests

    ''' <summary>A fixed-width line of the given length with each text at its column.</summary>
    Private Shared Function Linha(tamanho As Integer, ParamArray campos As Object()) As String
        ' The line starts as all spaces, and campos alternates column and text. For example,
        ' Linha(5, 1, "ab") gives " ab  ".
        Dim texto As New StringBuilder(New String(" "c, tamanho))
        For i As Integer = 0 To campos.Length - 1 Step 2
            Dim valor As String = CStr(campos(i + 1))
            ' Removing valor.Length characters before inserting keeps the total length fixed. A
            ' value that runs past the end makes Remove throw.
            texto.Remove(CInt(campos(i)), valor.Length).Insert(CInt(campos(i)), valor)
        Next
        Return texto.ToString()
    End Function

    Private Shared Function Funcionario(id As String, nome As String, pis As String, Optional marca As String = " ") As String
        ' This builds a 102-character fun_sai.txt line: the id zero-padded to 20 at column 0, name
        ' at 24, PIS at 74, the mark at 95 and "000042" at 96. The tests show that mark "E" asks
        ' the REP to remove that employee.
        Return Linha(102, 0, id.PadLeft(20, "0"c), 24, nome, 74, pis, 95, marca, 96, "000042")
    End Function

    Private Shared Sub GravaFunSai(amb As Ambiente, ParamArray linhas As String())
        File.WriteAllLines(amb.Pasta & "fun_sai.txt", linhas)
    End Sub

    <Fact>
    Public Sub DataEHoraChegamAoREP()
        Using amb As New Ambiente()
            amb.Configura(8161)
            Dim rep As String = amb.IniciaREP()
            Ambiente.Clica(New frmENVIAR(), "lnkDATA_HORA")

            Assert.Contains("Data e hora enviada com êxito", amb.Log())
            ' The REP stores the date and time as sent, in ddMMyyyyHHmmss. It is checked to fall
            ' within the last minute.
            Dim enviada As Date = Date.ParseExact(File.ReadAllText(rep & "datahora.txt").Trim(), "ddMMyyyyHHmmss", Nothing)
            Assert.InRange(enviada, Now.AddMinutes(-1), Now)
        End Using
    End Sub

    <Fact>
    Public Sub EmpresaDoEmpSaiChegaAoREPComOServidorDasConfiguracoes()
        Using amb As New Ambiente()
            amb.Configura(8162)
            ' The 436-column emp_sai.txt holds the type at 0, the document at 1, the identifier at
            ' 21 (with leading spaces), the place at 71, the CEI at 271 and the name at 286.
            File.WriteAllText(amb.Pasta & "emp_sai.txt", Linha(436, 0, "1", 1, "12.345.678/0001-90", 21, "  Matriz", 71, "Rua A, 10",
                                                             271, "123456789012", 286, "Empresa Teste Ltda") & vbCrLf)
            Dim rep As String = amb.IniciaREP()
            Ambiente.Clica(New frmENVIAR(), "lnkEMPRESA")

            Assert.Contains("Empresa enviada com êxito", amb.Log())
            ' The expected fields follow the declaration order of Empresa and its nested classes,
            ' one per line. Type "1" in the file arrives as Tipo=2 and the identifier loses its
            ' leading spaces. SenhaMenu is the default password, and the server and REP fields
            ' come from Configura.
            Assert.Equal({"Tipo=2", "CNPJouCPF=12.345.678/0001-90", "CEI=123456789012", "RazaoSocial=Empresa Teste Ltda", "Local=Rua A, 10",
                          "Identificador=Matriz", "SenhaMenu=12345", "ServidorAplicacao.Senha=", "ServidorAplicacao.Porta=8162",
                          "ServidorAplicacao.ComCriptografia=NAO", "ServidorAplicacao.IP=127.0.0.1", "ServidorAplicacao.Host=127.0.0.1",
                          "REP.Mascara=255.0.0.0", "REP.Gateway=127.0.0.3", "REP.DNS=127.0.0.4", "REP.DHCP=NAO", "REP.IP=127.0.0.2"},
                         File.ReadAllLines(rep & "empresa.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub FuncionariosChegamAoREPEEnvioOkListaOsPIS()
        Using amb As New Ambiente()
            amb.Configura(8163)
            GravaFunSai(amb, Funcionario("15", "Ana", "11111111111"), Funcionario("16", "Bruno", "22222222222"),
                        Funcionario("17", "Caio", ""), Funcionario("18", "Davi", "33333333333", "E"))
            ' The REP already holds Davi, so the "E" line has an existing record to remove.
            Dim rep As String = amb.IniciaREP("funcionarios.txt", "PIS=33333333333" & vbTab & "Nome=Davi" & vbLf)
            Ambiente.Clica(New frmENVIAR(), "lnkFUNCIONARIOS")

            Assert.Contains("Alguns funcionários não possuem PIS", amb.Log())
            Assert.Contains("Funcionários enviados com êxito", amb.Log())
            ' Caio has no PIS, so he is left out with a warning, and Davi is gone. Passwd 42 comes
            ' from "000042", CodBarras pads the id to 10 digits, and unset BioDados still arrives
            ' as an empty field.
            Assert.Equal({"PIS=11111111111	Nome=Ana	ID=15	Passwd=42	CodBarras=0000000015	MiFareDado=15	BioDados=",
                          "PIS=22222222222	Nome=Bruno	ID=16	Passwd=42	CodBarras=0000000016	MiFareDado=16	BioDados="},
                         File.ReadAllLines(rep & "funcionarios.txt"))
            ' envio_ok.txt ends up listing the PIS of both the sent employees and the removed one.
            Assert.Equal("11111111111 22222222222 33333333333", String.Join(" ", amb.Le("envio_ok.txt").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)))
        End Using
    End Sub

#Region "Error paths"

    ''' <summary>
    ''' The empty REP has no PIS 33333333333 to remove, so it answers ERRO. The old envio_ok.txt
    ''' then ends empty or missing.
    ''' </summary>
    <Fact>
    Public Sub ExclusaoRecusadaPeloREPNaoDeixaEnvioOk()
        Using amb As New Ambiente()
            amb.Configura(8164)
            File.WriteAllText(amb.Pasta & "envio_ok.txt", "99999999999")
            GravaFunSai(amb, Funcionario("15", "Ana", "11111111111"), Funcionario("18", "Davi", "33333333333", "E"))
            amb.IniciaREP()
            Ambiente.Clica(New frmENVIAR(), "lnkFUNCIONARIOS")

            Assert.Contains("Não foi possível enviar funcionários ao equipamento", amb.Log())
            Assert.Equal("", amb.Le("envio_ok.txt").Trim())
        End Using
    End Sub

    <Fact>
    Public Sub CancelarDuranteOEnvioSemREP()
        Using amb As New Ambiente()
            amb.Configura(8165)
            Dim frm As New frmENVIAR()
            Dim relogio As New Windows.Forms.Timer With {.Interval = 1000}
            AddHandler relogio.Tick, Sub()
                                         relogio.Stop()
                                         frm.btnCANCELAR.PerformClick()
                                     End Sub
            relogio.Start()
            Ambiente.Clica(frm, "lnkDATA_HORA")

            Assert.Contains("Processo cancelado", amb.Log())
        End Using
    End Sub

    <Fact>
    Public Sub PortaOcupadaPorOutroPrograma()
        Using amb As New Ambiente()
            amb.Configura(8166)
            ' A plain TCP listener on loopback holds port 8166, so the form's communication object
            ' cannot take that port. The message must name the port.
            Dim outro As New Sockets.TcpListener(IPAddress.Loopback, 8166)
            outro.Start()
            Try
                Ambiente.Clica(New frmENVIAR(), "lnkDATA_HORA")
            Finally
                ' The listener is stopped in Finally, so the port is freed even if the click
                ' throws.
                outro.Stop()
            End Try

            Assert.Contains("Não foi possível comunicar utilizando a porta 8166", amb.Log())
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub ExecucaoAgendadaEnviaTudoESai()
        Using amb As New Ambiente()
            amb.Configura(8167)
            ' This writes type "0" and the company name; every other column of the 436 stays
            ' blank.
            File.WriteAllText(amb.Pasta & "emp_sai.txt", Linha(436, 0, "0", 286, "Empresa Teste Ltda"))
            GravaFunSai(amb, Funcionario("15", "Ana", "11111111111"))
            Dim rep As String = amb.IniciaREP()
            ' This runs the built program unattended. With /datahora and /lista it sends the date,
            ' the company and the employees, and it must exit by itself within 60 seconds.
            amb.ExecutaPrograma("env 1 SERIAL /datahora /lista")

            Assert.Contains("Data e hora enviada com êxito", amb.Log())
            Assert.Contains("Empresa enviada com êxito", amb.Log())
            Assert.Contains("Funcionários enviados com êxito", amb.Log())
            Assert.Contains("RazaoSocial=Empresa Teste Ltda", File.ReadAllText(rep & "empresa.txt"))
            Assert.StartsWith("PIS=11111111111", File.ReadAllText(rep & "funcionarios.txt"))
        End Using
    End Sub

End Class
