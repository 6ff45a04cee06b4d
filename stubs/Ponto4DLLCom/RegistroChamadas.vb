' Stand-in for the time-attendance system's COM server Ponto4DLL (the host system is not rebuilt):
' its classes only record each call FenroVan makes as a line of this text file in the program's folder.
Imports System.IO

Friend Module RegistroChamadas

    Public Const NomeArquivo As String = "ponto4dll_chamadas.txt"

    Private ReadOnly trava As New Object

    Public Sub RegistrarChamada(ByVal linha As String)
        SyncLock trava
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, NomeArquivo),
                               Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & linha & Environment.NewLine)
        End SyncLock
    End Sub

End Module
