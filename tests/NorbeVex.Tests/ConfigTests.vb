Imports System.IO
Imports Xunit

Public Class ConfigTests

    ''' <summary>The form with valid values in every field, loaded from the settings file.</summary>
    Private Shared Function FormPreenchido() As frmCONFIG
        ' The form is shown first, which loads the saved values into the fields, as the next
        ' test's asserts show. The fields are then overwritten with the values given below.
        Dim frm As New frmCONFIG()
        frm.Show()
        frm.chkREP_DHCP.Checked = False
        frm.txtREP_IP.Text = "127.0.0.2"
        frm.chkSERV_IP_AUTO.Checked = False
        frm.txtSERV_IP.Text = "127.0.0.1"
        frm.txtSERV_PORTA.Text = "8200"
        frm.chkSENHA_PADRAO.Checked = False
        frm.txtSENHA.Text = "54321"
        frm.txtULT_NSR.Text = "77"
        frm.txtQTD_DIGITOS.Text = "12"
        frm.txtQuant_dig_mifare.Text = "8"
        Return frm
    End Function

    ''' <summary>
    ''' With no settings file, the form shows the defaults. After Concluir, the file is written and
    ''' CarregaConfigs reads back exactly the values that were typed.
    ''' </summary>
    <Fact>
    Public Sub SemArquivoMostraOPadraoEConcluirGravaOQueCarregaConfigsLe()
        Using amb As New Ambiente()
            Dim frm As New frmCONFIG()
            frm.Show()
            Assert.True(frm.chkSERV_IP_AUTO.Checked)
            Assert.Equal("80", frm.txtSERV_PORTA.Text)
            Assert.True(frm.chkSENHA_PADRAO.Checked)
            Assert.Equal("12345", frm.txtSENHA.Text)
            Assert.Equal("10", frm.txtQTD_DIGITOS.Text)
            Assert.Equal("0", frm.txtULT_NSR.Text)
            frm.Close()

            frm = FormPreenchido()
            ' FormPreenchido does not set the mask, so it is set here to check that REPMascara
            ' survives the round trip.
            frm.txtREP_MASCARA.Text = "255.0.0.0"
            frm.btnCONCLUIR.PerformClick()

            ' A successful Concluir closes and disposes the form.
            Assert.True(frm.IsDisposed)
            Assert.Contains("Você alterou as configurações do servidor do REP", amb.Log())
            Dim arquivo As String = amb.Le("rep00001.ini")
            ' The typed password never appears literally in rep00001.ini, yet it is read back
            ' below, so it is stored in some other form.
            Assert.DoesNotContain("54321", arquivo)
            ' Configs is cleared so the assertions that follow check what was read from the file.
            Gerais.Configs = Nothing
            Assert.True(Gerais.CarregaConfigs())
            With Gerais.Configs
                Assert.Equal({"127.0.0.2", "255.0.0.0", "127.0.0.1", "8200", "54321", "77", "12", "8"},
                             {.REPIP, .REPMascara, .ServIP, .ServPorta.ToString(), .Senha, .UltNSR, .QuantidadeDigitos.ToString(), .QuantidadeDigitosMifare.ToString()})
                Assert.False(.REPDHCP Or .ServIPAuto Or .SenhaPadrao)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Each case breaks one field of an otherwise valid form. The message must be logged, no
    ''' settings file written and the form left open. Blank, space, zero and non-numeric values are
    ''' each rejected.
    ''' </summary>
    <Theory>
    <InlineData("txtREP_IP", "", "Preencha o IP do REP corretamente")>
    <InlineData("txtSERV_IP", " ", "Preencha o IP do servidor corretamente")>
    <InlineData("txtSERV_PORTA", "0", "Preencha a porta do servidor corretamente")>
    <InlineData("txtSERV_PORTA", "porta", "Preencha a porta do servidor corretamente")>
    <InlineData("txtULT_NSR", "x1", "Preencha o último NSR coletado corretamente")>
    <InlineData("txtQTD_DIGITOS", "0", "Preencha a quantidade de dígitos do código de barras corretamente")>
    <InlineData("txtQuant_dig_mifare", "", "Preencha a quantidade de dígitos do código Mifare corretamente")>
    Public Sub CampoRecusadoDizSuaMensagemENaoGrava(campo As String, valor As String, mensagem As String)
        Using amb As New Ambiente()
            Dim frm As frmCONFIG = FormPreenchido()
            ' Find searches nested containers too, since the field may sit inside a panel.
            frm.Controls.Find(campo, True)(0).Text = valor
            frm.btnCONCLUIR.PerformClick()

            Assert.Contains(mensagem, amb.Log())
            Assert.False(File.Exists(amb.Pasta & "rep00001.ini"))
            Assert.False(frm.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' With DHCP checked, the typed IP and the cleared DNS are not saved, and the values written by
    ''' Configura remain. A blank NSR is saved as "0".
    ''' </summary>
    <Fact>
    Public Sub NSREmBrancoGrava0EComDHCPOsDadosDeRedeFicam()
        Using amb As New Ambiente()
            amb.Configura(8200)
            Dim frm As New frmCONFIG()
            frm.Show()
            frm.chkREP_DHCP.Checked = True
            frm.txtREP_IP.Text = "127.0.0.9"
            frm.txtREP_DNS.Text = ""
            frm.txtULT_NSR.Text = " "
            frm.btnCONCLUIR.PerformClick()

            Gerais.Configs = Nothing
            Gerais.CarregaConfigs()
            Assert.True(Gerais.Configs.REPDHCP)
            Assert.Equal({"127.0.0.2", "127.0.0.4", "0"}, {Gerais.Configs.REPIP, Gerais.Configs.REPDNS, Gerais.Configs.UltNSR})
        End Using
    End Sub

    <Fact>
    Public Sub InicioSemArquivoDeConfiguracoesOuComModoDesconhecidoSai()
        Using amb As New Ambiente()
            ' An unknown first argument makes the program exit with nothing logged. "env" for
            ' equipment 1 without a settings file logs the code 1 message.
            amb.ExecutaPrograma("outro 1 SERIAL /datahora")
            Assert.Equal("", amb.Log())

            amb.ExecutaPrograma("env 1 SERIAL /datahora")
            Assert.Contains("Codigo: 1 - Arquivo de configurações não encontrado", amb.Log())
        End Using
    End Sub

End Class
