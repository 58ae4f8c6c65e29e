' Sends date and time, company data and the employee list to the equipment through one
' ZalsavelHttp instance, and reports each outcome to the user. Each link handler disables the
' links, runs one Envia* worker on a new thread, and pumps messages until that thread ends. It
' then reads the shared ret field that the worker set. The workers read fixed-width records from
' text files under AppPath. envio_ok.txt is emptied on load and refilled with the PIS values after
' a fully successful employee send. In silent mode the scheduled sends run in order on Shown and
' the application exits.
Imports System.IO
Imports System.Threading

Public Class frmENVIAR

    Private zalsavel As New ZalsavelHttp
    ''' <summary>
    ''' Written by the worker thread and read by the UI thread only after the worker has ended, so
    ''' each handler sees the result of its own send.
    ''' </summary>
    Private ret As ZalsavelHttp.ResultadoComunicacao

    ''' <summary>
    ''' While hab is False the processing panel is visible, and FormClosing uses that visibility to
    ''' refuse closing.
    ''' </summary>
    Private Sub Habilita(ByVal hab As Boolean)

        If hab Then
            lnkDATA_HORA.Enabled = True
            lnkEMPRESA.Enabled = True
            lnkFUNCIONARIOS.Enabled = True
            pnlPROCESSANDO.Visible = False
        Else
            lnkDATA_HORA.Enabled = False
            lnkEMPRESA.Enabled = False
            lnkFUNCIONARIOS.Enabled = False
            ' Brought to front so the panel covers the other controls while a send runs.
            pnlPROCESSANDO.BringToFront()
            pnlPROCESSANDO.Visible = True
        End If

    End Sub

#Region "Threads"

    Private Sub EnviaDataHora()

        ret = zalsavel.EnviarDataHora()

    End Sub

    Private Sub EnviaEmpresa()

        ' Only the first line of emp_sai.txt is used. The fields are cut at fixed offsets, so the
        ' line must reach column 435, the end of the razão social field.
        Dim empresa As New ZalsavelHttp.Empresa
        Dim lin, ip As String

        Using sr As New StreamReader(AppPath & "emp_sai.txt", System.Text.Encoding.Default)
            lin = sr.ReadLine()
            sr.Close()
        End Using

        ' The IP is either detected locally or taken from the configuration, and the same value
        ' fills both IP and Host below.
        If Configs.ServIPAuto Then
            ip = RetornaIPLocal()
        Else
            ip = Configs.ServIP
        End If

        empresa.SenhaMenu = Configs.Senha
        ' The first character is a digit shifted up by one, e.g. "0" becomes "1" and "1" becomes
        ' "2".
        empresa.Tipo = (CInt(lin.Substring(0, 1)) + 1).ToString
        empresa.CNPJouCPF = lin.Substring(1, 18).Trim
        empresa.Local = lin.Substring(71, 100).Trim
        empresa.RazaoSocial = lin.Substring(286, 150).Trim
        empresa.Identificador = lin.Substring(21, 50).Trim
        empresa.CEI = lin.Substring(271, 12).Trim
        empresa.ServidorAplicacao = New ZalsavelHttp.ServidorAplicacao With {
            .Senha = "",
            .Porta = Configs.ServPorta.ToString,
            .ComCriptografia = "NAO",
            .IP = ip,
            .Host = ip
        }
        empresa.REP = New ZalsavelHttp.REP With {
            .Mascara = Configs.REPMascara,
            .Gateway = Configs.REPGateway,
            .DNS = Configs.REPDNS,
            .DHCP = IIf(Configs.REPDHCP, "SIM", "NAO").ToString,
            .IP = Configs.REPIP
        }


        ret = zalsavel.EnviarEmpresa(empresa)

    End Sub

    Private Sub EnviaFuncionarios()

        Dim listaEnviar As New List(Of ZalsavelHttp.Funcionarios)
        Dim listaExcluir As New List(Of ZalsavelHttp.FuncionariosExcluir)
        Dim lin, id As String
        Dim semPis As Boolean = False

        Using sr As New StreamReader(AppPath & "fun_sai.txt", System.Text.Encoding.Default)

            Dim excluir As ZalsavelHttp.FuncionariosExcluir
            Dim f As ZalsavelHttp.Funcionarios

            Do While Not sr.EndOfStream
                lin = sr.ReadLine

                If Not String.IsNullOrEmpty(lin) Then
                    ' An "E" in column 95 marks a deletion record, which needs only the PIS.
                    ' Continue skips the send fields.
                    If lin.Substring(95, 1) = "E" Then

                        excluir = New ZalsavelHttp.FuncionariosExcluir()
                        excluir.PIS = lin.Substring(74, 20).Trim

                        ' Records without a PIS are left out of both lists, and only a single
                        ' warning flag is kept.
                        If String.IsNullOrEmpty(excluir.PIS) Then
                            semPis = True
                        Else
                            listaExcluir.Add(excluir)
                        End If

                        Continue Do
                    End If


                    f = New ZalsavelHttp.Funcionarios()

                    ' The first 20 characters with leading zeros removed are padded again for each
                    ' medium. For example "00000000000000000123" becomes "123", and with
                    ' QuantidadeDigitos = 8 the bar code is "00000123".
                    id = TiraZerosEsquerda(lin.Substring(0, 20))

                    f.ID = id
                    f.Passwd = TiraZerosEsquerda(lin.Substring(96, 6))
                    f.CodBarras = id.PadLeft(Configs.QuantidadeDigitos, "0"c)
                    f.MiFareDado = id.PadLeft(Configs.QuantidadeDigitosMifare, "0"c)
                    f.BioDados = ""
                    f.PIS = lin.Substring(74, 20).Trim
                    f.Nome = lin.Substring(24, 50).Trim

                    If String.IsNullOrEmpty(f.PIS) Then
                        semPis = True
                    Else
                        listaEnviar.Add(f)
                    End If

                End If

            Loop

            sr.Close()

        End Using

        If semPis Then
            ' The warning is shown before anything is sent, so the rest of the list still goes
            ' out.
            Mensagem("Alguns funcionários não possuem PIS e por isso não serão enviado ao REP", MsgBoxStyle.Exclamation)
        End If

        ' Deletions are attempted only if the send succeeded, so ret holds the first non-OK
        ' result.
        ret = zalsavel.EnviarFuncionarios(listaEnviar.ToArray)

        If ret = ZalsavelHttp.ResultadoComunicacao.OK Then
            ret = zalsavel.ExcluirFuncionarios(listaExcluir.ToArray)
        End If

        If ret = ZalsavelHttp.ResultadoComunicacao.OK Then

            ' Overwritten only when both the send and the deletion succeed. It then lists the PIS
            ' of the sent employees followed by the deleted ones.
            Using sw As New StreamWriter(AppPath & "envio_ok.txt", False, System.Text.Encoding.Default)

                For Each f As ZalsavelHttp.Funcionarios In listaEnviar
                    sw.WriteLine(f.PIS)
                Next

                For Each f As ZalsavelHttp.FuncionariosExcluir In listaExcluir
                    sw.WriteLine(f.PIS)
                Next

                sw.Close()

            End Using

        End If

    End Sub

#End Region

    Private Sub frmENVIAR_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Pairs with InicializarThread in Load.
        zalsavel.FinalizarThread()

    End Sub

    Private Sub frmENVIAR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is blocked while a send is in progress.
        If pnlPROCESSANDO.Visible Then
            e.Cancel = True
        End If

    End Sub

    Private Sub frmENVIAR_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The port is set before InicializarThread is called.
        zalsavel.Porta = Configs.ServPorta
        zalsavel.InicializarThread()

        With pnlPROCESSANDO
            ' Centres the panel. For example, with a form 600 wide and a panel 200 wide, x = 300 −
            ' 100 = 200.
            .Location = New Point(Me.Width \ 2 - .Width \ 2, Me.Height \ 2 - .Height \ 2)
        End With

        ' Truncates envio_ok.txt so that a list from an earlier run does not remain.
        Using sw As New StreamWriter(AppPath & "envio_ok.txt", False, System.Text.Encoding.Default)
            sw.Close()
        End Using

    End Sub

    Private Sub frmENVIAR_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The handlers are called directly with Nothing arguments. Each one blocks until its
        ' worker ends, so date/time, company and employees run in that order before the exit.
        If Silence Then

            If AgendDataHora Then
                lnkDATA_HORA_LinkClicked(sender, Nothing)
            End If

            If AgendLista Then
                lnkEMPRESA_LinkClicked(sender, Nothing)
                lnkFUNCIONARIOS_LinkClicked(sender, Nothing)
            End If

            Application.Exit()

        End If

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lnkDATA_HORA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDATA_HORA.LinkClicked

        Habilita(False)

        ' The worker runs off the UI thread. The loop below keeps the form responsive, polling
        ' every 100 ms.
        Dim t As New Thread(AddressOf EnviaDataHora)
        t.Start()

        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        ' ErroAoExecutarAcao gets its own message. Every other non-OK result is passed to
        ' MostraMensagem.
        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Data e hora enviada com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível enviar data e hora ao equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub lnkEMPRESA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEMPRESA.LinkClicked

        Habilita(False)

        ' Same pattern as the date/time handler, running EnviaEmpresa.
        Dim t As New Thread(AddressOf EnviaEmpresa)
        t.Start()

        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Empresa enviada com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível enviar empresa ao equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub lnkFUNCIONARIOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFUNCIONARIOS.LinkClicked

        Habilita(False)

        ' Same pattern, running EnviaFuncionarios. Its PIS warning appears while the panel is
        ' still shown.
        Dim t As New Thread(AddressOf EnviaFuncionarios)
        t.Start()

        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Funcionários enviados com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível enviar funcionários ao equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click

        ' Only delegates to the ZalsavelHttp instance. The handler's waiting loop still runs until
        ' the worker thread itself ends.
        zalsavel.Cancelar()

    End Sub

End Class
