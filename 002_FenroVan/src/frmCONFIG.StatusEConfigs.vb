' Turns a device status structure into a two-column property/value table, and fills the
' configuration form's controls from a saved settings file. MontarDataTable reads each field of an
' EstruturaStatus once and appends rows in a fixed order, so the row order is the order the caller
' will see. CarregaConfigs reads the settings file strictly by line position; fields added later
' are each guarded by an end-of-stream check, so shorter files still load and fall back to
' defaults. After loading, it sets the NSR field, resets _alterouDados and records the selected
' biometry type in m_valorAtualTipoBiometria. Dispose follows the usual form pattern for releasing
' the designer's component container.
Imports org.cesar.dmplight.watchComm.api
Imports Galnelia.WatchComm
Imports Galnelia.WatchComm.Comunicacao
Imports System.IO

Partial Public Class frmCONFIG
    Inherits System.Windows.Forms.Form

#Region "Atributos"

    ''' <summary>
    ''' Written into txtPORTA before the settings file is checked, so the port box has a value even
    ''' when no file exists. It is also the fallback port when the file has no port line and the
    ''' selected model is anything other than MD1704.
    ''' </summary>
    Private Const PORTA_TCP As String = "3000"
    ''' <summary>
    ''' Fallback port used only when the settings file ends before its port line and cboMODELO's
    ''' selected value is WatchProtocolType.MD1704.
    ''' </summary>
    Private Const PORTA_MD1704 As String = "4370"

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Builds a new table on each call and fills it from the status fields alone, without touching
    ''' any control. Most fields always get a row. Setor, Bloco, OffSet, QuantidadeDigitos,
    ''' TamanhoCartaoPersonalizado and CodigoPersonalizacao get a row only when non-empty, so the
    ''' row count varies and a row's index cannot be used to find a given property.
    ''' </summary>
    Private Function MontarDataTable(status As EstruturaStatus) As DataTable
        Dim linha As DataRow
        Dim tabela As New DataTable

        ' Both columns are String-typed, so every status value, whatever its type, is stored as
        ' text in the Valor column.
        tabela.Columns.Add("Propriedade", GetType(String))
        tabela.Columns.Add("Valor", GetType(String))

        ' Each row follows the same pattern: NewRow creates a row with the table's schema, both
        ' cells are set, then Rows.Add appends it. A row that is built but not added would not
        ' appear in the table.
        linha = tabela.NewRow
        linha("Propriedade") = "Data e Hora"
        linha("Valor") = status.DataHora
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Horário de Verão (Data Inicial)"
        linha("Valor") = status.HorarioVeraoInicio
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Horário de Verão (Data Final)"
        linha("Valor") = status.HorarioVeraoFinal
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza 2 de 5 Intercalado"
        linha("Valor") = status.Utiliza2de5Intercalado
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza 2 de 5 Dimep"
        linha("Valor") = status.Utiliza2de5Dimep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza 2 de 9"
        linha("Valor") = status.Utiliza2de9
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza Magnético Dimep"
        linha("Valor") = status.UtilizaMagneticoDimep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza ABA"
        linha("Valor") = status.UtilizaAba
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza Wiegand 26 Bits"
        linha("Valor") = status.UtilizaWiegand26Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza Wiegand 35 Bits"
        linha("Valor") = status.UtilizaWiegand35Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza Wiegand 32 Bits Especial"
        linha("Valor") = status.UtilizaWiegand32Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "SmartCard"
        linha("Valor") = status.SmartCard
        tabela.Rows.Add(linha)


        ' A null or empty Setor skips the row entirely rather than adding a blank value. For
        ' example, a status with Setor = "" leaves out the Setor row, and the Bloco check comes
        ' next.
        If Not String.IsNullOrEmpty(status.Setor) Then
            linha = tabela.NewRow
            linha("Propriedade") = "Setor"
            linha("Valor") = status.Setor
            tabela.Rows.Add(linha)
        End If

        If Not String.IsNullOrEmpty(status.Bloco) Then
            linha = tabela.NewRow
            linha("Propriedade") = "Bloco"
            linha("Valor") = status.Bloco
            tabela.Rows.Add(linha)
        End If

        ' OffSet is tested with String.IsNullOrEmpty, so it is treated as text here. A present but
        ' empty offset is hidden, the same as a missing one.
        If Not String.IsNullOrEmpty(status.OffSet) Then
            linha = tabela.NewRow
            linha("Propriedade") = "OffSet"
            linha("Valor") = status.OffSet
            tabela.Rows.Add(linha)
        End If

        If Not String.IsNullOrEmpty(status.QuantidadeDigitos) Then
            linha = tabela.NewRow
            linha("Propriedade") = "Quantidade de Dígitos"
            linha("Valor") = status.QuantidadeDigitos
            tabela.Rows.Add(linha)
        End If

        ' The format rows come after the four optional rows above. They are always added, even
        ' when the matching "Utiliza" flag earlier in the table is off.
        linha = tabela.NewRow
        linha("Propriedade") = "Formato 2 de 5 Intercalado"
        linha("Valor") = status.Formato2de5Intercalado
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato 2 de 5 Dimep"
        linha("Valor") = status.Formato2de5Dimep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato 3 de 9"
        linha("Valor") = status.Formato3de9
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato Magnético Dimep"
        linha("Valor") = status.FormatoMagneticoDimep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato ABA"
        linha("Valor") = status.FormatoAba
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato Wiegand 26 Bits"
        linha("Valor") = status.FormatoWiegand26Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato Wiegand 35 Bits"
        linha("Valor") = status.FormatoWiegand35Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato Wiegand 37 Bits"
        linha("Valor") = status.FormatoWiegand37Bits
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Formato SmartCard"
        linha("Valor") = status.FormatoSmartCard
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Tipo de Criptografia"
        linha("Valor") = status.TipoCriptografia
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Vetor 1"
        linha("Valor") = status.Vetor1
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Vetor 2"
        linha("Valor") = status.Vetor2
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Verificador 1"
        linha("Valor") = status.Verificador1
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Verificador 2"
        linha("Valor") = status.Verificador2
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza formato especial magnético"
        linha("Valor") = status.UtilizaFormatoEspecialMagnetico
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Utiliza formato especial ABA"
        linha("Valor") = status.UtilizaFormatoEspecialAba
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Tipo de Personalização"
        linha("Valor") = status.TipoPersonalizacao
        tabela.Rows.Add(linha)

        ' The two personalization details are shown only when non-empty. The Tipo de
        ' Personalização row above is always present, even if both of these are skipped.
        If Not String.IsNullOrEmpty(status.TamanhoCartaoPersonalizado) Then
            linha = tabela.NewRow
            linha("Propriedade") = "Tamanho do cartão personalizado"
            linha("Valor") = status.TamanhoCartaoPersonalizado
            tabela.Rows.Add(linha)
        End If


        If Not String.IsNullOrEmpty(status.CodigoPersonalizacao) Then
            linha = tabela.NewRow
            linha("Propriedade") = "Código de personalização"
            linha("Valor") = status.CodigoPersonalizacao
            tabela.Rows.Add(linha)
        End If

        linha = tabela.NewRow
        linha("Propriedade") = "Cartão - Habilitado"
        linha("Valor") = status.CartaoHabilitado
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Cartão - Credencial ou PIS"
        linha("Valor") = status.CartaoCredencialOuPis
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Cartão - Autenticação"
        linha("Valor") = status.CartaoAutenticacao
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Teclado - Habilitado"
        linha("Valor") = status.TecladoHabilitado
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Teclado - Credencial ou PIS"
        linha("Valor") = status.TecladoCredencialOuPIs
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Teclado - Autenticação"
        linha("Valor") = status.TecladoAutenticacao
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Identificação - 1 p/ N Habilitado"
        linha("Valor") = status.Identificacao1PraN
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Identificação - Autenticação"
        linha("Valor") = status.IdentificacaoAutenticacao
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Autenticação"
        linha("Valor") = status.Autenticacao
        tabela.Rows.Add(linha)

        ' The capacity and occupancy rows are interleaved as each pair appears in the status, e.g.
        ' funcionários capacity then occupancy. Credenciais occupancy comes after the biometric
        ' module capacity row, not straight after its own capacity.
        linha = tabela.NewRow
        linha("Propriedade") = "Capacidade de Funcionários"
        linha("Valor") = status.CapacidadeFuncionarios
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Ocupação de Funcionários"
        linha("Valor") = status.QuantidadeFuncionarios
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Capacidade de Credenciais"
        linha("Valor") = status.CapacidadeCredenciais
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Capacidade do Módulo Biométrico"
        linha("Valor") = status.CapacidadeModuloBiometrico
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Ocupação de Credenciais"
        linha("Valor") = status.QuantidadeCredenciais
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Capacidade de Templates"
        linha("Valor") = status.CapacidadeTemplates
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Ocupação de Templates"
        linha("Valor") = status.QuantidadeTemplates
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Ocupação da MRP em % de Cluster"
        linha("Valor") = status.QuantidadeMrpPorcentagemCluster
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Último NSR"
        linha("Valor") = status.UltimoNsr
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Total de registros de ponto"
        linha("Valor") = status.QuantidadeRegistrosPonto
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Quantidade de registros de ponto não recolhidos"
        linha("Valor") = status.QuantidadeRegistrosPontoNaoRecolhidos
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Capacidade de Supervisores"
        linha("Valor") = status.CapacidadeSupervisores
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Ocupação de Supervisores"
        linha("Valor") = status.QuantidadeSupervisores
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Nº de Série do REP"
        linha("Valor") = status.NumeroSerieRep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Nº de Série da Placa"
        linha("Valor") = status.NumeroSeriePlaca
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Nº de Série da MRP"
        linha("Valor") = status.NumeroSerieMrp
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Nº de Lacre da MRP"
        linha("Valor") = status.NumeroLacreMrp
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Versão do Firmware"
        linha("Valor") = status.VersaoFirmware
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Versão do Firmware da MRP"
        linha("Valor") = status.VersaoFirmwareMrp
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "MAC Address"
        linha("Valor") = status.MacAddress
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Tamanho do Avanço de Impressão"
        linha("Valor") = status.TamanhoAvancoImpressao
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Tipo do Corte"
        linha("Valor") = status.TipoCorte
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Estado da Bobina"
        linha("Valor") = status.StatusBobina
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Estado da MRP"
        linha("Valor") = status.EstadoMrp
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Estado do REP"
        linha("Valor") = status.EstadoRep
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Possui marcações?"
        linha("Valor") = status.TemMarcacoes
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Possui novos templates?"
        linha("Valor") = status.TemNovosTemplates
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Gerando AFD?"
        linha("Valor") = status.GerandoAfd
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Gerando RIM?"
        linha("Valor") = status.GerandoRim
        tabela.Rows.Add(linha)

        linha = tabela.NewRow
        linha("Propriedade") = "Tipo de Alimentação"
        linha("Valor") = status.TipoAlimentacao
        tabela.Rows.Add(linha)

        ' The caller owns the returned table. Nothing in this form keeps a reference to it.
        Return tabela
    End Function

    ''' <summary>
    ''' Reads the settings file as positional lines. The 14 reads from txtIP through
    ''' cbo1N_AUTENTICACAO are unconditional, and then each later field is read only if the stream
    ''' has more data. Inserting, removing or reordering any ReadLine call shifts every following
    ''' field, so the writer of this file must use exactly the same order.
    ''' </summary>
    Public Sub CarregaConfigs()
        ' When the returned path does not exist, the file block is skipped and only the default
        ' port, NSR, change flag and biometry snapshot below are set.
        Dim arquivo As String = m_geral.ObterCaminhoArquivoConfigs()

        txtPORTA.Text = PORTA_TCP

        If File.Exists(arquivo) Then
            ' Text is read with System.Text.Encoding.Default, so the file must be written in the
            ' same system code page for non-ASCII text fields to round-trip. The Using block
            ' disposes the reader even if a conversion below throws.
            Using configs = New StreamReader(arquivo, System.Text.Encoding.Default)
                txtIP.Text = configs.ReadLine()
                mskVERAO_INI.Text = configs.ReadLine()
                mskVERAO_FIM.Text = configs.ReadLine()

                ' The daylight-saving checkbox is not stored in the file. It is derived from
                ' whether the loaded start date parses as a date, so a blank or malformed start
                ' date leaves it unchecked.
                If IsDate(mskVERAO_INI.Text) Then
                    chkVERAO.Checked = True
                Else
                    chkVERAO.Checked = False
                End If

                ' Numeric lines go through CInt before being passed to ProcuraItemCombo. A
                ' non-numeric line throws here and aborts the rest of the load, leaving earlier
                ' controls already filled.
                ProcuraItemCombo(cboAVANCO, CInt(configs.ReadLine))

                ProcuraItemCombo(cboTIPO_CORTE, CInt(configs.ReadLine))

                ' CBool accepts the text of a Boolean, such as "True" or "False", and numeric
                ' strings, where "0" gives False and any other number gives True.
                chkHABILITAR_TECLADO.Checked = CBool(configs.ReadLine)

                ProcuraItemCombo(cboTECLADO_COD_USADO, CInt(configs.ReadLine))
                ProcuraItemCombo(cboTECLADO_AUTENTICACAO, CInt(configs.ReadLine))

                chkHABILITAR_CRACHA.Checked = CBool(configs.ReadLine)

                ProcuraItemCombo(cboCRACHA_COD_USADO, CInt(configs.ReadLine))
                ProcuraItemCombo(cboCRACHA_AUTENTICACAO, CInt(configs.ReadLine))


                ' There is no enable flag for biometria in this sequence, only its authentication
                ' mode. The next line in the file is the 1:N enable flag.
                ProcuraItemCombo(cboBIOMETRIA_AUTENTICACAO, CInt(configs.ReadLine))

                chkHABILITAR_1N.Checked = CBool(configs.ReadLine)

                ProcuraItemCombo(cbo1N_AUTENTICACAO, CInt(configs.ReadLine))

                If Not configs.EndOfStream Then
                    Dim firmware As String = configs.ReadLine()
                    If firmware <> String.Empty Then
                        txtFIRMWARE.Text = firmware
                    Else
                        txtFIRMWARE.Text = ""
                    End If
                End If


                If Not configs.EndOfStream Then
                    Dim modelo As String = configs.ReadLine()
                    If modelo <> String.Empty Then
                        ' The model is stored as a combo index, not as a value. For example, a
                        ' line "1" selects the second item, and an empty line selects index 0. An
                        ' index outside the list's range throws.
                        cboMODELO.SelectedIndex = CInt(modelo)
                    Else
                        cboMODELO.SelectedIndex = 0
                    End If
                End If


                If Not configs.EndOfStream Then
                    chkSALVAR_USB.Checked = CBool(configs.ReadLine())
                End If

                ' These five lines are treated as one group: only the first is guarded, so a file
                ' that contains the user line is expected to contain all five.
                If Not configs.EndOfStream Then
                    txtUSUARIO.Text = configs.ReadLine().ToString()
                    txtSENHA.Text = configs.ReadLine().ToString()
                    txtCPF.Text = configs.ReadLine().ToString()
                    txtEXPOENTE.Text = configs.ReadLine().ToString()
                    txtCHAVE_RSA.Text = configs.ReadLine().ToString()
                End If

                ' The port line is optional. When it is missing, the port is derived from the
                ' model selected just above; for example, MD1704 gives "4370", and any other model
                ' gives "3000". This relies on cboMODELO's SelectedValue being convertible to
                ' WatchProtocolType.
                If Not configs.EndOfStream Then
                    txtPORTA.Text = configs.ReadLine().ToString()
                Else
                    Dim modelo As WatchProtocolType = CType(cboMODELO.SelectedValue, WatchProtocolType)
                    If modelo = WatchProtocolType.MD1704 Then
                        txtPORTA.Text = PORTA_MD1704
                    Else
                        txtPORTA.Text = PORTA_TCP
                    End If
                End If

                If Not configs.EndOfStream Then
                    ProcuraItemCombo(cboTIPO_BIOMETRIA, CInt(configs.ReadLine))
                Else
                    ' Files without a biometry-type line default to 1 through the same
                    ' ProcuraItemCombo call used for stored values.
                    ProcuraItemCombo(cboTIPO_BIOMETRIA, 1)
                End If

                ' An empty interval line keeps the NumericUpDown's current value.
                ' Convert.ToDecimal parses using the current culture, and a value outside the
                ' control's Minimum/Maximum makes the setter throw.
                If Not configs.EndOfStream Then
                    Dim IntervaloRecebimentoRegistros = configs.ReadLine()
                    If Not String.IsNullOrEmpty(IntervaloRecebimentoRegistros) Then
                        nudINTERVALO_RECEBER_REGISTROS.Value = Convert.ToDecimal(IntervaloRecebimentoRegistros)
                    End If
                End If
                configs.Close()
            End Using
        End If

        ' Runs whether or not the settings file exists, so the NSR always comes from m_geral and
        ' never from the file.
        txtNSR.Text = m_geral.ObterUltimoNsr()
        ' Set after all the control assignments above, so it ends as False however those
        ' assignments affected it.
        _alterouDados = False

        ' Taken last, so it holds the loaded biometry type, the default of 1 from the fallback
        ' above, or the combo's existing selection when there is no file. It is stored as a string
        ' copy of SelectedValue.
        m_valorAtualTipoBiometria = cboTIPO_BIOMETRIA.SelectedValue.ToString()
    End Sub

#End Region

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose runs even if disposing the component container
        ' throws. The container is released only on an explicit Dispose (disposing = True), not
        ' during finalization.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
