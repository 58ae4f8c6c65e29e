Option Strict On
Option Explicit On

Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports ZalsavelHttp
Imports System.Net

Public Class Gerais

    ''' <summary>
    ''' Holds the settings that CarregaConfigs reads and SalvaConfigs writes one per line, in the
    ''' same fixed order, so adding or moving a field means changing both methods together.
    ''' </summary>
    Structure stuCONFIGS
        Dim REPDHCP As Boolean
        Dim REPIP As String
        Dim REPMascara As String
        Dim REPGateway As String
        Dim REPDNS As String
        Dim ServIPAuto As Boolean
        Dim ServIP As String
        Dim ServPorta As UInt16
        Dim SenhaPadrao As Boolean
        Dim Senha As String
        Dim UltNSR As String
        Dim QuantidadeDigitos As Byte
        Dim QuantidadeDigitosMifare As Byte
    End Structure

    ''' <summary>
    ''' Identifies the equipment: it is formatted as five digits into the config file name (7 gives
    ''' "rep00007.ini") and is also written into every log line.
    ''' </summary>
    Public Shared EquipamentoNumero As Integer
    ''' <summary>
    ''' Joined directly to file names with no separator added, so it must already end with a path
    ''' separator.
    ''' </summary>
    Public Shared AppPath As String

    ''' <summary>
    ''' Shared by all callers; CarregaConfigs overwrites some fields with defaults before reading
    ''' the file.
    ''' </summary>
    Public Shared Configs As stuCONFIGS = Nothing

    ''' <summary>
    ''' When True, Mensagem writes to the log instead of showing a dialog.
    ''' </summary>
    Public Shared Silence As Boolean = False

    ' Sera true caso tenha ação agendada para o equipamento.
    Public Shared AgendDataHora As Boolean = False
    Public Shared AgendLista As Boolean = False
    Public Shared AgendHorarios As Boolean = False
    Public Shared AgendSirene As Boolean = False
    Public Shared AgendColeta As Boolean = False

    Public Shared SerialREP As String = ""

    ''' <summary>
    ''' In silent mode the style argument is ignored and only the text reaches the log.
    ''' </summary>
    Public Shared Sub Mensagem(Texto As String, style As MsgBoxStyle)
        If Silence Then
            Log.GravaLog(Texto)
        Else
            MsgBox(Texto, style)
        End If
    End Sub

    ''' <summary>
    ''' Its MD5 hash (16 bytes) becomes the TripleDES key in both EncryptData and DecryptData, so
    ''' changing it makes passwords already saved in config files undecryptable.
    ''' </summary>
    Private Const minhaChave As String = "Zalsavel"


    ''' <summary>
    ''' In VB, = treats Nothing as equal to "", so both empty and Nothing return "" unencrypted.
    ''' Otherwise the output is Base64 of the cipher text; with the default PKCS7 padding, a
    ''' 5-character password fills one 8-byte block, giving 12 Base64 characters.
    ''' </summary>
    Public Shared Function EncryptData(xDATA As String) As String
        If xDATA = "" Then Return ""

        Dim objDESprovider As TripleDESCryptoServiceProvider
        Dim objMD5hasher As MD5CryptoServiceProvider
        Dim transformEncryption As ICryptoTransform
        Dim byteHash As Byte()
        Dim byteBuff As Byte()

        ' // Instanciar um novo objeto TripleDES.
        objDESprovider = New TripleDESCryptoServiceProvider
        objMD5hasher = New MD5CryptoServiceProvider

        ' // Determinar a chave secreta em bytes.
        byteHash = objMD5hasher.ComputeHash(
          ASCIIEncoding.ASCII.GetBytes(minhaChave))

        ' // Definir o Object de Provider para o hasher MD5.
        objDESprovider.Key = byteHash

        ' // Definir o modo de criptografia.
        objDESprovider.Mode = CipherMode.ECB

        ' // Converter a cadeia de caracteres de entrada para byte

        transformEncryption = objDESprovider.CreateEncryptor
        ' ASCII encoding turns non-ASCII characters into '?', so such characters do not survive a
        ' round trip.
        byteBuff = ASCIIEncoding.ASCII.GetBytes(xDATA)

        Return Convert.ToBase64String(
          transformEncryption.TransformFinalBlock(byteBuff, 0, byteBuff.Length))

    End Function

    ''' <summary>
    ''' Reverses EncryptData with the same key and mode. An empty or missing line gives "". Text
    ''' that is not Base64, or was not produced with this key, throws.
    ''' </summary>
    Public Shared Function DecryptData(xDATA As String) As String
        If xDATA = "" Then Return ""

        Dim objDESprovider As TripleDESCryptoServiceProvider
        Dim objMD5hasher As MD5CryptoServiceProvider
        Dim byteHash As Byte()
        Dim byteBuff As Byte()
        Dim transformDecryption As ICryptoTransform

        ' // Instanciar um novo objeto TripleDES.
        objDESprovider = New TripleDESCryptoServiceProvider
        objMD5hasher = New MD5CryptoServiceProvider

        ' // Determinar a chave secreta em bytes.
        byteHash = objMD5hasher.ComputeHash(
          ASCIIEncoding.ASCII.GetBytes(minhaChave))

        ' // Definir o Object de Provider para o hasher MD5.
        objDESprovider.Key = byteHash

        ' // Definir o modo de criptografia.
        objDESprovider.Mode = CipherMode.ECB

        transformDecryption = objDESprovider.CreateDecryptor

        ' // Descriptografar a cadeia de caracteres.
        byteBuff = Convert.FromBase64String(xDATA)
        Return ASCIIEncoding.ASCII.GetString(
          transformDecryption.TransformFinalBlock(byteBuff, 0, byteBuff.Length))

    End Function

    ''' <summary>
    ''' Builds the path from AppPath and the equipment number; for example, number 42 gives AppPath
    ''' &amp; "rep00042.ini".
    ''' </summary>
    Public Shared Function RetornaCaminhoArquivoConfig() As String
        Return Gerais.AppPath & "rep" & EquipamentoNumero.ToString("00000") & ".ini"
    End Function

    ''' <summary>
    ''' Defaults are set first, so a False return (no file) leaves them in place. The REP network
    ''' fields and QuantidadeDigitosMifare get no default and keep whatever value they held.
    ''' </summary>
    Public Shared Function CarregaConfigs() As Boolean
        Configs.ServIPAuto = True
        Configs.ServPorta = 80
        Configs.UltNSR = "0"
        Configs.QuantidadeDigitos = 10
        Configs.SenhaPadrao = True
        Configs.Senha = "12345"

        Dim arquivo As String = RetornaCaminhoArquivoConfig()

        If File.Exists(arquivo) Then

            Dim leitor As String
            ' Lines are read in exactly the order SalvaConfigs writes them. In a shorter file,
            ' ReadLine returns Nothing and .Equals throws. CUShort and CByte throw on non-numeric
            ' or out-of-range text, such as a port of 70000 or 300 digits. None of these
            ' exceptions is caught here.
            Using sr As New StreamReader(arquivo, System.Text.Encoding.Default)
                leitor = sr.ReadLine()
                Configs.REPDHCP = leitor.Equals("True")
                leitor = sr.ReadLine()
                Configs.REPIP = leitor
                leitor = sr.ReadLine()
                Configs.REPMascara = leitor
                leitor = sr.ReadLine()
                Configs.REPGateway = leitor
                leitor = sr.ReadLine()
                Configs.REPDNS = leitor
                leitor = sr.ReadLine()
                Configs.ServIPAuto = leitor.Equals("True")
                leitor = sr.ReadLine()
                Configs.ServIP = leitor
                leitor = sr.ReadLine()
                Configs.ServPorta = CUShort(leitor)
                leitor = sr.ReadLine()
                Configs.SenhaPadrao = leitor.Equals("True")
                ' The password line holds the Base64 cipher text written by EncryptData.
                leitor = DecryptData(sr.ReadLine())
                Configs.Senha = leitor
                leitor = sr.ReadLine()
                Configs.UltNSR = leitor

                leitor = sr.ReadLine()
                Configs.QuantidadeDigitos = CByte(leitor)

                leitor = sr.ReadLine()
                Configs.QuantidadeDigitosMifare = CByte(leitor)

                sr.Close()
            End Using

            ' An empty NSR line falls back to "0", matching the default used when there is no
            ' file.
            If String.IsNullOrEmpty(Configs.UltNSR) Then
                Configs.UltNSR = "0"
            End If
            Return True
        End If

        Return False
    End Function

#Region "Configuração do servidor"

    ''' <summary>
    ''' Replaces the whole file instead of appending. It writes with the same Encoding.Default that
    ''' the reader uses, and stores the password encrypted.
    ''' </summary>
    Public Shared Sub SalvaConfigs()
        Using sw As New StreamWriter(RetornaCaminhoArquivoConfig(), False, System.Text.Encoding.Default)
            sw.WriteLine(Configs.REPDHCP.ToString())
            sw.WriteLine(Configs.REPIP)
            sw.WriteLine(Configs.REPMascara)
            sw.WriteLine(Configs.REPGateway)
            sw.WriteLine(Configs.REPDNS)
            sw.WriteLine(Configs.ServIPAuto.ToString())
            sw.WriteLine(Configs.ServIP)
            sw.WriteLine(Configs.ServPorta.ToString())
            sw.WriteLine(Configs.SenhaPadrao.ToString())
            sw.WriteLine(EncryptData(Configs.Senha))
            sw.WriteLine(Configs.UltNSR)
            sw.WriteLine(Configs.QuantidadeDigitos)
            sw.WriteLine(Configs.QuantidadeDigitosMifare)
            sw.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first IPv4 address of this host. If there is none, Array.Find gives Nothing and
    ''' ToString throws; the catch turns that, like a DNS failure, into "".
    ''' </summary>
    Public Shared Function RetornaIPLocal() As String
        Try
            Return Array.Find(System.Net.Dns.GetHostAddresses(Dns.GetHostName()), Function(ip) ip.AddressFamily = Sockets.AddressFamily.InterNetwork).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Only the listed results produce a message. ErroAoExecutarAcao and any other value show
    ''' nothing. The port message uses the configured ServPorta.
    ''' </summary>
    Public Shared Sub MostraMensagem(retorno As ZalsavelHttp.ResultadoComunicacao)
        Select Case retorno
            Case ResultadoComunicacao.ComunicacaoCancelada
                Mensagem("Processo cancelado", MsgBoxStyle.Exclamation)
            Case ResultadoComunicacao.TimeoutComunicacao
                Mensagem("Não foi possível conectar ao equipamento. Verifique sua conexão de rede e suas configurações de firewall", MsgBoxStyle.Exclamation)
            Case ResultadoComunicacao.PlataformaNaoSuportada
                Mensagem("Para utilizar a comunicação com o REP, é necessário ter instalado no mínimo o Windows XP SP2 ou Windows Server 2003", MsgBoxStyle.Exclamation)
            Case ResultadoComunicacao.ErroDesconhecido
                Mensagem("Houve um erro desconhecido durante a comunicação. Consulte o log de erros para maiores detalhes", MsgBoxStyle.Exclamation)
            Case ResultadoComunicacao.PortaEmUso
                Mensagem(String.Format("Não foi possível comunicar utilizando a porta {0}. Verifique a existência de outras aplicações utilizando a mesma porta.", Configs.ServPorta), MsgBoxStyle.Exclamation)
            Case ResultadoComunicacao.ErroAoExecutarAcao
        End Select
    End Sub

    ''' <summary>
    ''' Trims, then drops leading '0' characters: "  00120 " becomes "120". An all-zero string such
    ''' as "000" becomes "", not "0", and Nothing also gives "".
    ''' </summary>
    Public Shared Function TiraZerosEsquerda(texto As String) As String
        Dim valor As String = ""

        If Not texto Is Nothing Then
            texto = texto.Trim
            For i As Integer = 0 To texto.Length - 1
                If texto.Chars(i) <> "0"c Then
                    valor = texto.Substring(i)
                    Exit For
                End If
            Next
        End If

        Return valor
    End Function

    ''' <summary>
    ''' Integer division is used. When the parent's direct base type is Form (a form subclass), 34
    ''' is subtracted from its height first. For a 500x434 form and a 100x50 control, this gives x =
    ''' 250 - 50 = 200 and y = 400\2 - 25 = 175. Any exception while moving is swallowed.
    ''' </summary>
    Public Shared Sub CentralizaObjeto(controle As Control, pai As Control)
        Dim altura As Integer = pai.Height

        If pai.GetType.BaseType Is GetType(Form) Then
            altura = altura - 34
        End If

        Try
            With controle
                .Location = New Point((pai.Width \ 2) - (.Width \ 2), (altura \ 2) - (.Height \ 2))
            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
