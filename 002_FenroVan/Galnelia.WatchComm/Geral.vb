Imports System.IO
Imports System.Text
Imports org.cesar.dmplight.watchComm.api

''' <summary>
''' What the program keeps per equipment in its folder: the settings file that frmCONFIG writes, the
''' last NSR collected and the REP serial number last read from the clock.
''' </summary>
Public Class Geral

    ''' <summary>
    ''' The model ids of frmCONFIG's model list, by position; the settings file keeps the position.
    ''' </summary>
    Private Shared ReadOnly IdsModelos() As Integer = {4, 6, 5, 12, 12, 12}

    Private ReadOnly m_numeroEquipamento As Integer
    Private ReadOnly m_caminhoAplicacao As String

    ''' <param name="caminhoAplicacao">The program's folder, ending with a backslash.</param>
    Public Sub New(ByVal numeroEquipamento As Integer, ByVal caminhoAplicacao As String)
        m_numeroEquipamento = numeroEquipamento
        m_caminhoAplicacao = caminhoAplicacao
    End Sub

    Public Function ObterCaminhoArquivoConfigs() As String
        Return CaminhoArquivoConfigs(m_numeroEquipamento)
    End Function

    Private Function CaminhoArquivoConfigs(ByVal numeroEquipamento As Integer) As String
        Return m_caminhoAplicacao & "configuracoes" & numeroEquipamento & ".txt"
    End Function

    ''' <summary>
    ''' False when the equipment has no settings file; else gives its IP.
    ''' </summary>
    Public Function ObterIp(ByRef ip As String) As Boolean
        If Not File.Exists(ObterCaminhoArquivoConfigs()) Then Return False
        ip = RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.Ip, m_numeroEquipamento)
        Return True
    End Function

    ''' <summary>
    ''' The model of the saved model line, which holds the position in frmCONFIG's model list. A
    ''' missing or empty line means the first position, as frmCONFIG loads it.
    ''' </summary>
    Public Function ObterModeloEquipamento() As WatchProtocolType
        Dim posicao As String = RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.Modelo, m_numeroEquipamento)
        Return CType(IdsModelos(If(posicao = String.Empty, 0, CInt(posicao))), WatchProtocolType)
    End Function

    Public Function ObterVersaoFirmware(ByVal numeroEquipamento As Integer) As String
        Return RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.Firmware, numeroEquipamento)
    End Function

    Public Function VerificarSalvarUsb() As Boolean
        Dim salvarUsb As String = RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.SalvarUsb, m_numeroEquipamento)
        Return salvarUsb <> String.Empty AndAlso CBool(salvarUsb)
    End Function

    ''' <summary>
    ''' Files saved before the biometric type was kept mean the first type, as frmCONFIG loads them.
    ''' </summary>
    Public Function ObterTipoBiometria() As Utils.TipoBiometria
        Dim tipo As String = RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.TipoBiometria, m_numeroEquipamento)
        Return CType(If(tipo = String.Empty, Utils.TipoBiometria.BiometriaMid, CInt(tipo)), Utils.TipoBiometria)
    End Function

    ''' <summary>
    ''' The given line of the equipment's settings file; empty when the file or the line is missing.
    ''' </summary>
    Public Function RetornarLinhaArquivoConfiguracoes(ByVal linha As Utils.LinhaArquivoConfiguracao, ByVal numeroEquipamento As Integer) As String
        Dim arquivo As String = CaminhoArquivoConfigs(numeroEquipamento)
        If Not File.Exists(arquivo) Then Return String.Empty

        Dim linhas() As String = File.ReadAllLines(arquivo, Encoding.Default)
        Return If(linha < linhas.Length, linhas(linha), String.Empty)
    End Function

    Public Sub SalvarUltimoNsr(ByVal nsr As String)
        EscreverArquivo("nsr", nsr)
    End Sub

    Public Function ObterUltimoNsr() As String
        Return LerArquivo("nsr")
    End Function

    ''' <summary>
    ''' Kept by Comunicacao when it reads the clock's status.
    ''' </summary>
    Public Sub SalvarSerial(ByVal serial As String)
        EscreverArquivo("serial", serial)
    End Sub

    ''' <summary>
    ''' The REP serial number last read from the clock; empty until then.
    ''' </summary>
    Public Function ObterSerial() As String
        Return LerArquivo("serial")
    End Function

    ''' <summary>
    ''' The one-line files kept per equipment, such as nsr1.txt for equipment 1.
    ''' </summary>
    Private Function CaminhoArquivo(ByVal nome As String) As String
        Return m_caminhoAplicacao & nome & m_numeroEquipamento & ".txt"
    End Function

    Private Sub EscreverArquivo(ByVal nome As String, ByVal texto As String)
        File.WriteAllText(CaminhoArquivo(nome), texto, Encoding.Default)
    End Sub

    Private Function LerArquivo(ByVal nome As String) As String
        Dim arquivo As String = CaminhoArquivo(nome)
        Return If(File.Exists(arquivo), File.ReadAllText(arquivo, Encoding.Default), String.Empty)
    End Function

    Public Function ObterVersaoDllWatchComm() As String
        Return GetType(TCPComm).Assembly.GetName().Version.ToString()
    End Function

    ''' <summary>
    ''' Shows the message; in silent mode nobody is there to click, so it goes to the error log.
    ''' </summary>
    Public Sub Mensagem(ByVal texto As String, ByVal estilo As MsgBoxStyle)
        If Utils.Silence Then
            Utils.GravarErro(New Exception(texto), m_caminhoAplicacao)
        Else
            MsgBox(texto, estilo)
        End If
    End Sub

End Class
