Imports System.IO
Imports Xunit

Public Class RecBioTests

    ''' <summary>
    ''' Builds one punch record line: the NSR zero-padded to nine digits (1 becomes "000000001")
    ''' followed by fixed fields, so the test records differ only by NSR.
    ''' </summary>
    Private Shared Function Marcacao(nsr As Integer) As String
        Return nsr.ToString("000000000") & "3" & "14122026" & "0800" & "011111111111"
    End Function

    <Fact>
    Public Sub ColetaAsMarcacoesDepoisDoUltimoNSR()
        Using amb As New Ambiente()
            ' With the last collected NSR set to 2, only records 3 and 4 of the four served should
            ' be stored.
            Gerais.Configs.UltNSR = "2"
            amb.Configura(8171)
            amb.IniciaREP("marcacoes.txt", String.Join(vbLf, {Marcacao(1), Marcacao(2), Marcacao(3), Marcacao(4)}))
            Ambiente.Clica(New frmRECEBER(), "lnkMARCACOES")

            Assert.Contains("Marcações recebidas com êxito", amb.Log())
            Assert.Equal({Marcacao(3), Marcacao(4)}, File.ReadAllLines(amb.Pasta & "marcacoes.txt"))
            ' Clearing and reloading the configuration shows that UltNSR 4 was persisted, not just
            ' held in memory.
            Gerais.Configs = Nothing
            Gerais.CarregaConfigs()
            Assert.Equal("4", Gerais.Configs.UltNSR)

            ' A second collection still leaves two lines, so the saved NSR stops records 3 and 4
            ' from being written again.
            Ambiente.Clica(New frmRECEBER(), "lnkMARCACOES")
            Assert.Equal(2, File.ReadAllLines(amb.Pasta & "marcacoes.txt").Length)
        End Using
    End Sub

    <Fact>
    Public Sub ColetaAgendadaColetaESai()
        Using amb As New Ambiente()
            amb.Configura(8172)
            amb.IniciaREP("marcacoes.txt", Marcacao(1))
            ' The scheduled command-line run collects and then exits, taking record 1 since no
            ' last NSR was set.
            amb.ExecutaPrograma("rec 1 SERIAL /coleta")

            Assert.Contains("Marcações recebidas com êxito", amb.Log())
            Assert.Equal({Marcacao(1)}, File.ReadAllLines(amb.Pasta & "marcacoes.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub BiometriasRecebidasDeUmREPVaoParaOutro()
        Using amb As New Ambiente()
            Dim biometrias As String() = {"PIS=11111111111" & vbTab & "BioDados=QUJD", "PIS=22222222222" & vbTab & "BioDados=REVG"}
            amb.Configura(8181)
            amb.IniciaREP("biometrias.txt", String.Join(vbLf, biometrias))
            Ambiente.Clica(New frmBIOMETRIA(), "lnkRECEBER")

            Assert.Contains("Biometrias recebidas com êxito", amb.Log())
            ' The REP's tab-separated key=value lines are stored locally as PIS;BioDados.
            Assert.Equal({"11111111111;QUJD", "22222222222;REVG"}, File.ReadAllLines(amb.Pasta & "biometrias.txt"))

            amb.Configura(8182, 2)
            Dim outro As String = amb.IniciaREP()
            Ambiente.Clica(New frmBIOMETRIA(), "lnkENVIAR")

            Assert.Contains("Biometrias enviadas com êxito", amb.Log())
            ' Sending to the second REP, configured on another port, restores the original
            ' tab-separated format.
            Assert.Equal(biometrias, File.ReadAllLines(outro & "biometrias.txt"))
        End Using
    End Sub

End Class
