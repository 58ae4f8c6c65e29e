Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh folder beside a copy of the built program, with Gerais pointed at it the way the
''' start does, unattended so that messages go to log.txt; and REP stand-ins started on demand.
''' </summary>
Public Class Ambiente
    Implements IDisposable

    Public ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
    Private ReadOnly processos As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(Pasta)
        For Each arquivo As String In Directory.GetFiles(Path.GetDirectoryName(GetType(Ambiente).Assembly.Location))
            If arquivo.EndsWith(".exe") OrElse arquivo.EndsWith(".dll") Then File.Copy(arquivo, Pasta & Path.GetFileName(arquivo))
        Next
        Gerais.AppPath = Pasta
        Gerais.EquipamentoNumero = 1
        Gerais.Silence = True
        Gerais.Configs = Nothing
        Gerais.CarregaConfigs()
    End Sub

    ''' <summary>Saves the settings file of the equipment, with the server on this machine, and loads it.</summary>
    Public Sub Configura(porta As UShort, Optional equipamento As Integer = 1)
        Gerais.EquipamentoNumero = equipamento
        With Gerais.Configs
            .ServIPAuto = False
            .ServIP = "127.0.0.1"
            .ServPorta = porta
            .REPIP = "127.0.0.2"
            .REPMascara = "255.0.0.0"
            .REPGateway = "127.0.0.3"
            .REPDNS = "127.0.0.4"
        End With
        Gerais.SalvaConfigs()
        Gerais.CarregaConfigs()
    End Sub

    ''' <summary>Starts a REP stand-in on the port of the settings, with the files given as name, text.</summary>
    Public Function IniciaREP(ParamArray arquivos As String()) As String
        Dim pastaREP As String = Pasta & "rep" & processos.Count & "/"
        Directory.CreateDirectory(pastaREP)
        For i As Integer = 0 To arquivos.Length - 1 Step 2
            File.WriteAllText(pastaREP & arquivos(i), arquivos(i + 1))
        Next
        processos.Add(Executa("REP.exe " & Gerais.Configs.ServPorta & " " & pastaREP))
        Return pastaREP
    End Function

    Private Function Executa(argumentos As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", Pasta & argumentos) With {.UseShellExecute = False, .WorkingDirectory = Pasta})
    End Function

    ''' <summary>Runs the built program and waits for it to exit by itself.</summary>
    Public Sub ExecutaPrograma(argumentos As String)
        Using p As Process = Executa("NorbeVex.exe " & argumentos)
            Assert.True(p.WaitForExit(60000), "the program did not exit")
        End Using
    End Sub

    ''' <summary>Shows the form and clicks the link, as the user does.</summary>
    Public Shared Sub Clica(frm As Form, link As String)
        If Not frm.Visible Then frm.Show()
        frm.GetType().GetMethod(link & "_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {frm, Nothing})
    End Sub

    Public Function Log() As String
        Return Le("log.txt", Encoding.GetEncoding(1252))
    End Function

    Public Function Le(arquivo As String, Optional codificacao As Encoding = Nothing) As String
        If Not File.Exists(Pasta & arquivo) Then Return ""
        Return File.ReadAllText(Pasta & arquivo, If(codificacao, Encoding.Default))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In processos
            p.Kill()
            p.WaitForExit()
        Next
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Close()
        Next
        Directory.Delete(Pasta, True)
    End Sub

End Class
