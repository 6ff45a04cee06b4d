Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' The switches and lists that the program's start sets, and the small text helpers that the screens
''' share. The online service's channel is in the file of its contract.
''' </summary>
Partial Public NotInheritable Class Utils

    ''' <summary>
    ''' Positions of the lines of an equipment's settings file, in the order frmCONFIG.SalvarConfigs
    ''' writes them.
    ''' </summary>
    Public Enum LinhaArquivoConfiguracao
        Ip = 0
        Firmware = 14
        Modelo = 15
        SalvarUsb = 16
        CPFEmpresa = 19
        Porta = 22
        TipoBiometria = 23
    End Enum

    ''' <summary>
    ''' The biometric types, valued as the ids of frmCONFIG's biometric type list.
    ''' </summary>
    Public Enum TipoBiometria
        BiometriaMid = 1
        BiometriaSagem = 2
        BiometriaSuprema = 3
    End Enum

    Public Shared Property TipoSistema As String
    Public Shared Property ListaEquipamentosBobina As New List(Of Integer)
    Public Shared Property AgendDataHora As Boolean
    Public Shared Property AgendLista As Boolean
    Public Shared Property AgendHorarios As Boolean
    Public Shared Property AgendSirene As Boolean
    Public Shared Property AgendColeta As Boolean
    Public Shared Property UsaMADIS As Boolean
    ''' <summary>
    ''' Set for scheduled runs, where nobody is there to answer a message.
    ''' </summary>
    Public Shared Property Silence As Boolean

    ''' <summary>
    ''' Appends the date and time, the message and the stack trace to erros.txt in the given folder,
    ''' which ends with a backslash.
    ''' </summary>
    Public Shared Sub GravarErro(ByVal ex As Exception, ByVal caminho As String)
        Using escritor As New StreamWriter(caminho & "erros.txt", True, Encoding.Default)
            escritor.WriteLine(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & ex.Message)
            escritor.WriteLine(ex.StackTrace)
        End Using
    End Sub

    Public Shared Function SomenteNumeros(ByVal texto As String) As String
        Return New String(If(texto, String.Empty).Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray())
    End Function

    Public Shared Function TirarAcentos(ByVal texto As String) As String
        Return New String(texto.Normalize(NormalizationForm.FormD).Where(Function(c) CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark).ToArray()).Normalize(NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' True for an empty number or one of zeros only, such as "0000".
    ''' </summary>
    Public Shared Function EhZero(ByVal numero As String) As Boolean
        Return If(numero, String.Empty).Trim().Trim("0"c).Length = 0
    End Function

End Class
