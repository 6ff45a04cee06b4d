Imports org.cesar.dmplight.watchComm.impl.printpoint

''' <summary>
''' Talks to one clock through the vendor's SDK. Each operation returns a RetornoComunicacao; when
''' the clock refuses or cannot be reached, Erro is set and MensagemErro says why, in Portuguese.
''' </summary>
Public Class Comunicacao

    Public Class RetornoComunicacao
        Public Property Erro As Boolean
        Public Property MensagemErro As String = String.Empty
    End Class

    Public Class Configuracoes
        Public Property VeraoInicio As DateTime
        Public Property VeraoFim As DateTime
        Public Property Avanco As EPrintPointAdvanceSizeType
        Public Property Corte As EPrintPointCutType
        Public Property TecladoHabilitado As Boolean
        Public Property TecladoCodUsado As EPrintPointAccessType
        Public Property TecladoAutenticacao As EPrintPointAuthenticationType
        Public Property CrachaHabilitado As Boolean
        Public Property CrachaCodUsado As EPrintPointAccessType
        Public Property CrachaAutenticacao As EPrintPointAuthenticationType
        Public Property BiometriaAutenticacao As EPrintPointBiometricAuthenticationType
        Public Property Habilitar1N As Boolean
        Public Property Autenticacao1N As EPrintPointAuthenticationTypeIdentification
        Public Property Porta As Integer
        Public Property VersaoFirmware As String
    End Class

    Public Class EstruturaStatus
        Public Property DataHora As DateTime
        Public Property HorarioVeraoInicio As DateTime
        Public Property HorarioVeraoFinal As DateTime
        Public Property Utiliza2de5Intercalado As Boolean
        Public Property Utiliza2de5Dimep As Boolean
        Public Property Utiliza2de9 As Boolean
        Public Property UtilizaMagneticoDimep As Boolean
        Public Property UtilizaAba As Boolean
        Public Property UtilizaWiegand26Bits As Boolean
        Public Property UtilizaWiegand35Bits As Boolean
        Public Property UtilizaWiegand32Bits As Boolean
        Public Property SmartCard As Boolean
        Public Property Setor As String
        Public Property Bloco As String
        Public Property OffSet As String
        Public Property QuantidadeDigitos As String
        Public Property Formato2de5Intercalado As String
        Public Property Formato2de5Dimep As String
        Public Property Formato3de9 As String
        Public Property FormatoMagneticoDimep As String
        Public Property FormatoAba As String
        Public Property FormatoWiegand26Bits As String
        Public Property FormatoWiegand35Bits As String
        Public Property FormatoWiegand37Bits As String
        Public Property FormatoSmartCard As String
        Public Property TipoCriptografia As String
        Public Property Vetor1 As String
        Public Property Vetor2 As String
        Public Property Verificador1 As String
        Public Property Verificador2 As String
        Public Property UtilizaFormatoEspecialMagnetico As Boolean
        Public Property UtilizaFormatoEspecialAba As Boolean
        Public Property TipoPersonalizacao As String
        Public Property TamanhoCartaoPersonalizado As String
        Public Property CodigoPersonalizacao As String
        Public Property CartaoHabilitado As Boolean
        Public Property CartaoCredencialOuPis As EPrintPointAccessType
        Public Property CartaoAutenticacao As EPrintPointAuthenticationType
        Public Property TecladoHabilitado As Boolean
        Public Property TecladoCredencialOuPIs As EPrintPointAccessType
        Public Property TecladoAutenticacao As EPrintPointAuthenticationType
        Public Property Identificacao1PraN As Boolean
        Public Property IdentificacaoAutenticacao As EPrintPointAuthenticationTypeIdentification
        Public Property Autenticacao As EPrintPointBiometricAuthenticationType
        Public Property CapacidadeFuncionarios As Integer
        Public Property QuantidadeFuncionarios As Integer
        Public Property CapacidadeCredenciais As Integer
        Public Property CapacidadeModuloBiometrico As Integer
        Public Property QuantidadeCredenciais As Integer
        Public Property CapacidadeTemplates As Integer
        Public Property QuantidadeTemplates As Integer
        Public Property QuantidadeMrpPorcentagemCluster As Integer
        Public Property UltimoNsr As Integer
        Public Property QuantidadeRegistrosPonto As Integer
        Public Property QuantidadeRegistrosPontoNaoRecolhidos As Integer
        Public Property CapacidadeSupervisores As Integer
        Public Property QuantidadeSupervisores As Integer
        Public Property NumeroSerieRep As String
        Public Property NumeroSeriePlaca As String
        Public Property NumeroSerieMrp As String
        Public Property NumeroLacreMrp As String
        Public Property VersaoFirmware As String
        Public Property VersaoFirmwareMrp As String
        Public Property MacAddress As String
        Public Property TamanhoAvancoImpressao As EPrintPointAdvanceSizeType
        Public Property TipoCorte As EPrintPointCutType
        Public Property StatusBobina As String
        Public Property EstadoMrp As String
        Public Property EstadoRep As String
        Public Property TemMarcacoes As Boolean
        Public Property TemNovosTemplates As Boolean
        Public Property GerandoAfd As Boolean
        Public Property GerandoRim As Boolean
        Public Property TipoAlimentacao As String
    End Class

    Public Class EstruturaStatusLi
        Public Property CapacidadeRegistros As Integer
        Public Property QuantidadeRegistros As Integer
        Public Property CapacidadeDigitais As Integer
        Public Property QuantidadeUsuarios As Integer
        Public Property QuantidadeSupervisores As Integer
        Public Property QuantidadeSenhas As Integer
        Public Property QuantidadeDigitais As Integer
        Public Property VersaoFirmware As String
        Public Property VersaoMrp As String
    End Class

    Public Class Credencial
        Public Property Identificador As String
        Public Property Pis As String
    End Class

    Public Class Batida
        Public Property Nsr As String
        Public Property DataHora As DateTime
        Public Property Pis As String
    End Class

    Public Class Biometria
        Public Property Pis As String
        Public Property TemplateCodigo As String
        Public Property Template As String
        Public Property Dedo1 As String
        Public Property Dedo2 As String
        Public Property Sensor As String
    End Class

    ''' <summary>Progress of lists and sends, in words.</summary>
    Public Event AtualizarStatusComunicacao(status As String)

    Public Sub New(numeroEquipamento As Integer, caminhoAplicacao As String, ip As String)
    End Sub

    Public Function ObterStatus(status As EstruturaStatus) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ObterStatus(status As EstruturaStatusLi) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ReceberConfiguracoes(configuracoes As Configuracoes) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function VerificarEquipamentoEmModoManutencao() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function EnviarDataHora() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function EnviarConfiguracoes(configuracoes As Configuracoes) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function EnviarConfiguracoesParciais(configuracoes As Configuracoes) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ReposicionarPonteiroMRP() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ReposicionarPonteiroMRP(data As DateTime) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ReposicionarPonteiroMRP(nsr As String) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ReceberRegistros(batidas As List(Of Batida)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ObterStatusBobina() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ObterCredenciais(credenciais As List(Of Credencial)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ApagarCadastroDeFuncionarios() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ApagarCadastroDeFuncionarios(credenciais As List(Of Credencial)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function EnviarEmpresa() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function EnviarFuncionarios() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ListarBiometrias(biometrias As List(Of Biometria)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ApagarDigitais() As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function ApagarDigitais(codigos As List(Of String)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Function EnviarDigitais(biometrias As List(Of Biometria)) As RetornoComunicacao
        Throw New NotImplementedException()
    End Function

    Public Sub CancelarComunicacao()
        Throw New NotImplementedException()
    End Sub

End Class
