Imports System.IO
Imports System.Threading

Public Class frmBIOMETRIA

    ''' <summary>
    ''' There is one communication object per form. Load sets its port and starts it, and FormClosed
    ''' stops it.
    ''' </summary>
    Private zalsavel As New ZalsavelHttp
    ''' <summary>
    ''' The worker thread writes this and the link handlers read it only after that thread has
    ''' ended. It carries the result from RecebeBiometrias or EnviaBiometrias back to the UI.
    ''' </summary>
    Private ret As ZalsavelHttp.ResultadoComunicacao

    ''' <summary>
    ''' While an operation runs, both links are off and the processing panel shows. FormClosing
    ''' refuses to close while that panel is visible.
    ''' </summary>
    Private Sub Habilita(ByVal hab As Boolean)

        lnkRECEBER.Enabled = hab
        lnkENVIAR.Enabled = hab
        ' The panel is brought to the front only when shown, so it covers the links while they are
        ' disabled.
        If Not hab Then pnlPROCESSANDO.BringToFront()
        pnlPROCESSANDO.Visible = Not hab

    End Sub

#Region "Threads"

    ' biometrias.txt holds one line per employee: PIS;BioDados.
    Private Sub RecebeBiometrias()

        Dim funcionarios As ZalsavelHttp.Funcionarios() = Nothing

        ' On OK, funcionarios holds what was received, and the file below is written only in that
        ' case.
        ret = zalsavel.ReceberBiometrias(funcionarios)

        If ret = ZalsavelHttp.ResultadoComunicacao.OK Then

            ' False overwrites the file, so it keeps only the latest set received.
            ' Encoding.Default matches what EnviaBiometrias reads back.
            Using sw As New StreamWriter(AppPath & "biometrias.txt", False, System.Text.Encoding.Default)
                For Each f As ZalsavelHttp.Funcionarios In funcionarios
                    sw.WriteLine(f.PIS & ";" & f.BioDados)
                Next
                sw.Close()
            End Using

        End If

    End Sub

    Private Sub EnviaBiometrias()

        Dim lista As New List(Of ZalsavelHttp.Funcionarios)
        Dim campos As String()

        Using sr As New StreamReader(AppPath & "biometrias.txt", System.Text.Encoding.Default)

            Do While Not sr.EndOfStream
                ' Splitting into at most 2 parts keeps any further semicolons inside BioDados. For
                ' example, "123;ab;cd" gives PIS "123" and BioDados "ab;cd". A line with no
                ' semicolon gives one part and is skipped.
                campos = sr.ReadLine.Split(New Char() {";"c}, 2)
                If campos.Length = 2 Then
                    lista.Add(New ZalsavelHttp.Funcionarios With {.PIS = campos(0), .BioDados = campos(1)})
                End If
            Loop

            sr.Close()

        End Using

        ret = zalsavel.EnviarBiometrias(lista.ToArray)

    End Sub

#End Region

    Private Sub frmBIOMETRIA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        zalsavel.FinalizarThread()

    End Sub

    Private Sub frmBIOMETRIA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is refused while an operation runs, so FinalizarThread in FormClosed is not
        ' reached with a command pending.
        If pnlPROCESSANDO.Visible Then
            e.Cancel = True
        End If

    End Sub

    Private Sub frmBIOMETRIA_Load(sender As Object, e As EventArgs) Handles Me.Load

        zalsavel.Porta = Configs.ServPorta
        zalsavel.InicializarThread()

        With pnlPROCESSANDO
            ' This centres the panel on the form, using integer division for both coordinates.
            .Location = New Point(Me.Width \ 2 - .Width \ 2, Me.Height \ 2 - .Height \ 2)
        End With

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lnkRECEBER_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkRECEBER.LinkClicked

        Habilita(False)

        ' The exchange runs on its own thread while this loop pumps messages every 100 ms. That
        ' keeps the window painting and lets btnCANCELAR be clicked, yet the handler itself
        ' returns only after the thread ends.
        Dim t As New Thread(AddressOf RecebeBiometrias)
        t.Start()

        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        ' ErroAoExecutarAcao gets its own message, and every other non-OK result is passed to
        ' MostraMensagem.
        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Biometrias recebidas com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível receber biometrias do equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub lnkENVIAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkENVIAR.LinkClicked

        Habilita(False)

        Dim t As New Thread(AddressOf EnviaBiometrias)
        t.Start()

        Do While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(100)
        Loop

        Habilita(True)

        Select Case ret
            Case ZalsavelHttp.ResultadoComunicacao.OK
                Mensagem("Biometrias enviadas com êxito", MsgBoxStyle.Information)
            Case ZalsavelHttp.ResultadoComunicacao.ErroAoExecutarAcao
                Mensagem("Não foi possível enviar biometrias ao equipamento", MsgBoxStyle.Exclamation)
            Case Else
                MostraMensagem(ret)
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click

        ' This only asks the communication object to cancel. The click handler's loop reacts once
        ' the worker thread returns with the resulting ret.
        zalsavel.Cancelar()

    End Sub

End Class
