Imports System.IO
Imports System.Threading

Public Class frmRECEBER

    ''' <summary>
    ''' Load gives this object its port and starts it, and FormClosed stops it.
    ''' </summary>
    Private zalsavel As New ZalsavelHttp
    ''' <summary>
    ''' The worker thread sets this, and lnkMARCACOES_LinkClicked reads it only after the thread has
    ''' ended.
    ''' </summary>
    Private ret As ZalsavelHttp.ResultadoComunicacao

    ''' <summary>
    ''' While collecting, the link is off and the processing panel shows. FormClosing refuses to
    ''' close while the panel is visible.
    ''' </summary>
    Private Sub Habilita(ByVal hab As Boolean)

        lnkMARCACOES.Enabled = hab
        If Not hab Then pnlPROCESSANDO.BringToFront()
        pnlPROCESSANDO.Visible = Not hab

    End Sub

#Region "Threads"

    Private Sub RecebeMarcacoes()

        Dim marcacoes As String() = Nothing

        ' Only records after the stored UltNSR are requested, so each run collects just what is
        ' new since the last saved one.
        ret = zalsavel.ReceberMarcacoes(Configs.UltNSR, marcacoes)

        ' The REP answers the records after UltNSR in order, so the last one holds the new
        ' last collected NSR.
        If ret = ZalsavelHttp.ResultadoComunicacao.OK AndAlso marcacoes.Length > 0 Then

            ' True appends, so marcacoes.txt accumulates every collection rather than holding only
            ' the latest.
            Using sw As New StreamWriter(AppPath & "marcacoes.txt", True, System.Text.Encoding.Default)
                For Each m As String In marcacoes
                    sw.WriteLine(m)
                Next
                sw.Close()
            End Using

            ' The NSR comes from the first 9 characters of the last record, passed through
            ' TiraZerosEsquerda. It is saved at once so the next run starts after it; unsaved, the
            ' same records would be appended again.
            Configs.UltNSR = TiraZerosEsquerda(marcacoes(marcacoes.Length - 1).Substring(0, 9))
            SalvaConfigs()

        End If

    End Sub

#End Region

    Private Sub frmRECEBER_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        zalsavel.FinalizarThread()

    End Sub

    Private Sub frmRECEBER_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If pnlPROCESSANDO.Visible Then
            e.Cancel = True
        End If

    End Sub

    Private Sub frmRECEBER_Load(sender As Object, e As EventArgs) Handles Me.Load

        zalsavel.Porta = Configs.ServPorta
        zalsavel.InicializarThread()

        With pnlPROCESSANDO
            .Location = New Point(Me.Width \ 2 - .Width \ 2, Me.Height \ 2 - .Height \ 2)
        End With

    End Sub

    Private Sub frmRECEBER_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' In unattended mode the collection blocks until it finishes, then the application exits.
        If Silence Then

            ' The handler runs synchronously and does not read its event args, so Nothing is
            ' passed. Application.Exit follows only after the collection and its message.
            If AgendColeta Then
                lnkMARCACOES_LinkClicked(sender, Nothing)
            End If

            ' The application exits in unattended mode whether or not AgendColeta asked for a
            ' collection.
            Application.Exit()

        End If

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lnkMARCACOES_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMARCACOES.LinkClicked

        Habilita(False)

        Dim t As New Thread(AddressOf RecebeMarcacoes)
        t.Start()

        ' Messages are pumped every 100 ms, so Cancelar stays clickable and the Shown call above
        ' still blocks until the thread ends.
        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Marcações recebidas com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível receber marcações do equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click

        zalsavel.Cancelar()

    End Sub

End Class
