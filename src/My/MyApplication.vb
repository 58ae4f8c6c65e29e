' Chooses the main form from the first command-line argument and stores the equipment number,
' optional serial and scheduling flags in shared Gerais fields. It then requires configuration to
' load unless the configuration form was chosen. Bad arguments show an error and end the program.
Namespace My
    Partial Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim frm As Form = Nothing

            Gerais.AppPath = My.Application.Info.DirectoryPath
            If Not Gerais.AppPath.EndsWith("\") Then Gerais.AppPath &= "\"

            Try
                ' With no arguments, Item(0) throws and the Catch clears frm. An unrecognized
                ' first argument also leaves frm Nothing. Either way the program ends.
                Select Case My.Application.CommandLineArgs.Item(0).ToLower
                    Case "config" : frm = My.Forms.frmCONFIG
                    Case "env" : frm = My.Forms.frmENVIAR
                    Case "rec" : frm = My.Forms.frmRECEBER
                    Case "bio" : frm = My.Forms.frmBIOMETRIA
                End Select
                ' The second argument must convert to an integer, such as "3". Missing or
                ' non-numeric text throws into the Catch.
                Gerais.EquipamentoNumero = CInt(My.Application.CommandLineArgs.Item(1))
                If My.Application.CommandLineArgs.Count > 2 Then
                    Gerais.SerialREP = My.Application.CommandLineArgs.Item(2)
                    ' Index 2 is also the serial, so a serial spelled like a flag also sets that
                    ' flag.
                    For i As Integer = 2 To My.Application.CommandLineArgs.Count - 1
                        Select Case My.Application.CommandLineArgs.Item(i).ToLower
                            Case "/datahora" : Gerais.AgendDataHora = True
                            Case "/lista" : Gerais.AgendLista = True
                            Case "/horarios" : Gerais.AgendHorarios = True
                            Case "/sirene" : Gerais.AgendSirene = True
                            Case "/coleta" : Gerais.AgendColeta = True
                        End Select
                    Next
                End If
                If Gerais.AgendDataHora Or Gerais.AgendLista Or Gerais.AgendHorarios Or Gerais.AgendSirene Or Gerais.AgendColeta Then
                    Gerais.Silence = True
                End If
            Catch ex As Exception
                Gerais.Mensagem("Falha na inicialização do programa. Verifique se os parâmetros estão corretos.", MsgBoxStyle.Critical)
                frm = Nothing
            End Try
            If frm Is Nothing Then
                End
            Else
                My.Application.MainForm = frm
            End If
            ' CarregaConfigs runs for every form. Only frmCONFIG may continue when it returns
            ' False.
            If Not Gerais.CarregaConfigs AndAlso frm IsNot My.Forms.frmCONFIG Then
                Gerais.Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
                End
            End If
        End Sub

        Private Function VerificaProgramaJaAberto() As Boolean
            ' The result is True only when more than one process with this name is running.
            Dim processosEncontrados As Process() = Process.GetProcessesByName("NorbeVex")

            Return processosEncontrados.Length > 1
        End Function

    End Class
End Namespace
