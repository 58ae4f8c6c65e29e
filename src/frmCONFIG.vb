''' <summary>
''' Shows the device and server network settings held in the shared Configs object, lets the user
''' edit them, and writes them back. Load copies Configs into the controls, and the checkbox
''' handlers enable or disable the fields that depend on them. The Concluir click checks each field
''' in turn and stops at the first error, moving to that field's tab and giving it focus. Only after
''' every check passes does it update Configs and call SalvaConfigs. A flag records edits to the
''' server IP, port or auto-IP option so the user can be told the device must be pointed at the new
''' server.
''' </summary>
Public Class frmCONFIG


    ''' <summary>
    ''' Set by the server IP, port and auto-IP handlers; any later edit keeps it True even if the
    ''' original value is typed back.
    ''' </summary>
    Private mudou_config_servidor As Boolean = False

    Private Sub frmCONFIG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Configs
            chkREP_DHCP.Checked = .REPDHCP
            txtREP_IP.Text = .REPIP
            txtREP_MASCARA.Text = .REPMascara
            txtREP_GATEWAY.Text = .REPGateway
            txtREP_DNS.Text = .REPDNS

            chkSERV_IP_AUTO.Checked = .ServIPAuto
            txtSERV_IP.Text = .ServIP
            txtSERV_PORTA.Text = .ServPorta.ToString

            chkSENHA_PADRAO.Checked = .SenhaPadrao
            ' Called directly because setting Checked raises CheckedChanged only when the value
            ' changes, and the password box's enabled state must match the checkbox either way.
            chkSENHA_PADRAO_CheckedChanged(sender, e)

            ' Must run after the handler call above, which overwrites the box with the default
            ' password or clears it.
            txtSENHA.Text = .Senha
            txtULT_NSR.Text = .UltNSR
            txtQTD_DIGITOS.Text = .QuantidadeDigitos.ToString()
            txtQuant_dig_mifare.Text = .QuantidadeDigitosMifare.ToString()

        End With

        ' Filling the server controls above raises their change handlers, so the flag is cleared
        ' here to count only user edits.
        mudou_config_servidor = False

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub
    Private Sub chkREP_DHCP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkREP_DHCP.CheckedChanged
        If chkREP_DHCP.Checked = True Then
            txtREP_IP.Enabled = False
            txtREP_MASCARA.Enabled = False
            txtREP_GATEWAY.Enabled = False
            txtREP_DNS.Enabled = False
        Else
            txtREP_IP.Enabled = True
            txtREP_MASCARA.Enabled = True
            txtREP_GATEWAY.Enabled = True
            txtREP_DNS.Enabled = True
        End If
    End Sub
    Private Sub chkSERV_IP_AUTO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSERV_IP_AUTO.CheckedChanged
        ' Unlike the device DHCP option, this also marks the server settings as changed.
        If chkSERV_IP_AUTO.Checked = True Then
            'IP AUTOMÁTICO DO SERVIDOR HABILITADO
            txtSERV_IP.Enabled = False
        Else
            txtSERV_IP.Enabled = True
        End If

        mudou_config_servidor = True

    End Sub
    
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' The device IP is required only when DHCP is off; mask, gateway and DNS are not checked.
        If chkREP_DHCP.Checked = False AndAlso txtREP_IP.Text.Trim().Length = 0 Then
            Mensagem("Preencha o IP do REP corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpREDE_REP
            txtREP_IP.Focus()
            Exit Sub
        End If

        If chkSERV_IP_AUTO.Checked = False AndAlso txtSERV_IP.Text.Trim.Length = 0 Then
            Mensagem("Preencha o IP do servidor corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpREDE_SERVIDOR
            txtSERV_IP.Focus()
            Exit Sub
        End If

        Dim porta As UInt16

        ' Accepts 1 to 65535: "0" is rejected by the zero test and "70000" fails to parse.
        If (UInt16.TryParse(txtSERV_PORTA.Text, porta) = False) OrElse (porta = 0) Then
            Mensagem("Preencha a porta do servidor corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpREDE_SERVIDOR
            txtSERV_PORTA.Focus()
            Exit Sub
        End If

        Dim NSR As UInt64

        ' A blank or all-space field passes and leaves NSR at 0, so UltNSR is stored as "0"; text
        ' such as "abc" is rejected.
        If UInt64.TryParse(txtULT_NSR.Text, NSR) = False AndAlso String.IsNullOrEmpty(txtULT_NSR.Text.Trim()) = False Then
            Mensagem("Preencha o último NSR coletado corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpOUTROS
            txtULT_NSR.Focus()
            Exit Sub
        End If

        If txtSENHA.Text.Trim.Length = 0 Then
            Mensagem("Preencha a senha do equipamento corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpOUTROS
            txtSENHA.Focus()
            Exit Sub
        End If

        Dim qtd As Byte

        ' Accepts 1 to 255: "300" fails to parse and "0" is refused.
        If Byte.TryParse(txtQTD_DIGITOS.Text, qtd) = False OrElse (qtd = 0) Then
            Mensagem("Preencha a quantidade de dígitos do código de barras corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpOUTROS
            txtQTD_DIGITOS.Focus()
            Exit Sub
        End If

        Dim qtdMifare As Byte

        ' Accepts 0 to 255; with 0 the Mifare code is sent without padding.
        If Byte.TryParse(txtQuant_dig_mifare.Text, qtdMifare) = False Then
            Mensagem("Preencha a quantidade de dígitos do código Mifare corretamente", MsgBoxStyle.Exclamation)
            tabPRINCIPAL.SelectedTab = tbpOUTROS
            txtQuant_dig_mifare.Focus()
            Exit Sub
        End If

        With Configs

            .REPDHCP = chkREP_DHCP.Checked
            ' With DHCP on, the stored static address fields are left untouched, so they come back
            ' if DHCP is later turned off.
            If .REPDHCP = False Then
                .REPIP = txtREP_IP.Text
                .REPMascara = txtREP_MASCARA.Text
                .REPGateway = txtREP_GATEWAY.Text
                .REPDNS = txtREP_DNS.Text
            End If

            .ServIPAuto = chkSERV_IP_AUTO.Checked
            ' Same rule as the device fields: the stored server IP is kept when automatic IP is
            ' on.
            If .ServIPAuto = False Then
                .ServIP = txtSERV_IP.Text
            End If

            .ServPorta = porta

            .SenhaPadrao = chkSENHA_PADRAO.Checked
            .Senha = txtSENHA.Text
            .UltNSR = NSR.ToString()
            .QuantidadeDigitos = qtd
            .QuantidadeDigitosMifare = qtdMifare


        End With

        'SALVA AS CONFIGURAÇÕES
        Call SalvaConfigs()


        ' Shown after saving, so the new settings are already written when the user sees it.
        If mudou_config_servidor = True Then
            Mensagem("Você alterou as configurações do servidor do REP. Certifique-se de que o equipamento esteja configurado para o novo servidor.", MsgBoxStyle.Information)
        End If

        Me.Close()


    End Sub

    Private Sub chkSENHA_PADRAO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSENHA_PADRAO.CheckedChanged
        ' Checking this fills in the fixed default password and locks the box; unchecking empties
        ' it, so the password check in Concluir makes the user type one.
        If chkSENHA_PADRAO.Checked = True Then
            txtSENHA.Enabled = False
            txtSENHA.Text = "12345"
        Else
            txtSENHA.Enabled = True
            txtSENHA.Text = ""
        End If
    End Sub

    Private Sub txtSERV_IP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSERV_IP.TextChanged
        mudou_config_servidor = True
    End Sub

    Private Sub txtSERV_PORTA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSERV_PORTA.TextChanged
        mudou_config_servidor = True
    End Sub

    Private Sub frmCONFIG_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub
End Class
