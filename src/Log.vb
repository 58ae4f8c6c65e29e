Imports System.Text
Imports System.IO


Public Class Log

    ''' <summary>
    ''' Appends a timestamped line tagged with the equipment number, in Windows-1252. The lock
    ''' serialises writers within this process.
    ''' </summary>
    Public Shared Sub GravaLog(Mensagem As String)
        Dim codificacao As Encoding = Encoding.GetEncoding(1252)
        SyncLock GetType(Log)
            Using sw As New StreamWriter(Gerais.AppPath & "log.txt", True, codificacao)
                sw.WriteLine("{0} - Codigo: {1} - {2}", Now.ToString("dd/MM/yyyy HH:mm:ss"), Gerais.EquipamentoNumero, Mensagem)
                sw.Close()
            End Using
        End SyncLock
    End Sub

End Class
