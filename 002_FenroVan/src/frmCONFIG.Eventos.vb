' Event handlers of the configuration form that read settings from a piece of equipment, send
' settings to it, reposition its MRP pointer and delete employee registrations. Each operation
' goes either directly through a Comunicacao object, built from the session's equipment number,
' the application path and the typed IP, or through the online service when
' Sessao.ReportarEventosOnline is set. The pattern is the same each time: open the channel if
' needed, call the matching method, turn EndpointNotFoundException and other exceptions into an
' error RetornoComunicacao, close the channel in Finally, then show one message box. The shared
' flag _alterouDados is set by the credential combo handlers and cleared after a successful
' receive; it decides whether sending needs maintenance mode and whether full or partial settings
' go out. The model combo decides which controls, tabs and port apply, and the USB option hands
' saving over to the drive panel instead of sending.
Imports System.ServiceModel
Imports org.cesar.dmplight.watchComm.api
Imports org.cesar.dmplight.watchComm.impl.printpoint

Imports Galnelia.WatchComm

Partial Public Class frmCONFIG
    Inherits Form

#Region "Eventos Aba Padrão"

    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click

        ' SalvarConfigs has to succeed before anything is contacted; when it returns False the
        ' form is left exactly as it was.
        If (Not Me.SalvarConfigs) Then
            Return
        End If

        Dim retorno As New Comunicacao.RetornoComunicacao()
        Dim retornoConfiguracoes As New Comunicacao.Configuracoes()

        ' A new Comunicacao is built on every click so that the IP currently typed is used, and it
        ' replaces the form field m_comunicacao. It is built even in online mode, where only the
        ' direct branch uses it.
        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

        Try
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                ' retornoConfiguracoes is handed to the call and read afterwards only when
                ' retorno.Erro is False, so the form fields change only after a successful read.
                retorno = Utils.ServicoOnline.ReceberConfiguracoesMadisDimep(Sessao.NumeroEquipamento, retornoConfiguracoes)
            Else
                retorno = m_comunicacao.ReceberConfiguracoes(retornoConfiguracoes)
            End If
        Catch serviceModelEx As EndpointNotFoundException
            'Quando não for possível alcançar o servidor online.
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao receber configurações"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            ' The channel is closed whenever online mode is on. This includes the case where
            ' opening it threw, because the Finally block runs for every outcome of the Try.
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try

        If retorno.Erro Then

            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)

        Else

            ' Both dates on or before 2000-01-01 mean no daylight-saving period, which matches the
            ' 2000-01-01 pair written by btnENVIAR_Click when the box is unchecked. If only one
            ' date is later, the box is checked and both dates are shown.
            If retornoConfiguracoes.VeraoInicio <= New DateTime(2000, 1, 1) And retornoConfiguracoes.VeraoFim <= New DateTime(2000, 1, 1) Then

                'Não encontrou verão
                chkVERAO.Checked = False

            Else

                ' Checking the box raises chkVERAO_CheckedChanged, which enables the date masks
                ' before they are filled.
                chkVERAO.Checked = True
                mskVERAO_INI.Text = retornoConfiguracoes.VeraoInicio.ToString("dd/MM/yyyy")
                mskVERAO_FIM.Text = retornoConfiguracoes.VeraoFim.ToString("dd/MM/yyyy")

            End If

            'Avanço
            Me.ProcuraItemCombo(cboAVANCO, retornoConfiguracoes.Avanco)

            'Corte
            Me.ProcuraItemCombo(cboTIPO_CORTE, retornoConfiguracoes.Corte)

            'Teclado
            chkHABILITAR_TECLADO.Checked = retornoConfiguracoes.TecladoHabilitado

            ' The code and authentication combos are updated only when the feature comes back
            ' enabled; otherwise they keep whatever selection they already had.
            If chkHABILITAR_TECLADO.Checked Then
                Me.ProcuraItemCombo(cboTECLADO_COD_USADO, retornoConfiguracoes.TecladoCodUsado)
                Me.ProcuraItemCombo(cboTECLADO_AUTENTICACAO, retornoConfiguracoes.TecladoAutenticacao)
            End If

            'Cracha
            chkHABILITAR_CRACHA.Checked = retornoConfiguracoes.CrachaHabilitado

            ' Same rule as the keyboard block: a disabled badge feature leaves both badge combos
            ' untouched.
            If chkHABILITAR_CRACHA.Checked Then
                Me.ProcuraItemCombo(cboCRACHA_COD_USADO, retornoConfiguracoes.CrachaCodUsado)
                Me.ProcuraItemCombo(cboCRACHA_AUTENTICACAO, retornoConfiguracoes.CrachaAutenticacao)
            End If

            'Biometria
            Me.ProcuraItemCombo(cboBIOMETRIA_AUTENTICACAO, retornoConfiguracoes.BiometriaAutenticacao)

            'Verificação
            chkHABILITAR_1N.Checked = retornoConfiguracoes.Habilitar1N

            ' The authentication combo is loaded only when 1:N verification is enabled on the
            ' equipment.
            If chkHABILITAR_1N.Checked Then
                Me.ProcuraItemCombo(cbo1N_AUTENTICACAO, retornoConfiguracoes.Autenticacao1N)
            End If

            'Firmware
            If Not String.IsNullOrEmpty(retornoConfiguracoes.VersaoFirmware) Then
                ' An empty firmware value leaves the text box unchanged instead of blanking it.
                txtFIRMWARE.Text = retornoConfiguracoes.VersaoFirmware
            End If

            MsgBox("Configurações recebidas com sucesso", MsgBoxStyle.Information)
            ' The flag is cleared after all combos are filled, so selection changes made while
            ' loading do not count as edits. The next send is then partial and skips the
            ' maintenance-mode check unless a credential combo is changed again.
            _alterouDados = False
        End If

    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click

        'Obtém o modelo selecionado
        Dim modeloSelecionado As WatchProtocolType = DirectCast(cboMODELO.SelectedValue, WatchProtocolType)

        Dim retorno As New Comunicacao.RetornoComunicacao()

        ' Rebuilt here for the same reason as in the receive handler: the maintenance-mode check
        ' below has to reach the IP currently typed.
        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

        Try

            'Para equipamentos que não sejam Ponto4 Online condições de emissão de alvará
            If modeloSelecionado <> WatchProtocolType.PONTO4ONLINE AndAlso _alterouDados AndAlso Not m_comunicacao.VerificarEquipamentoEmModoManutencao Then
                ' The equipment is asked about maintenance mode only when the model is not
                ' PONTO4ONLINE and credential data changed, because AndAlso stops at the first
                ' False. Returning here still runs the Finally block below.
                MsgBox("Para enviar as configurações será necessário que o REP esteja em modo de manutenção." + vbCrLf + vbCrLf + "Este procedimento deve ser feito pelo técnico na hora da instalação.", MsgBoxStyle.Critical)
                Return
            End If

            If Me.SalvarConfigs Then

                'Verão
                If chkVERAO.Checked Then
                    ' CDate parses the masked text with the current culture. Text that cannot be
                    ' parsed throws, and the generic catch reports it as a send error.
                    _estruturaConfiguracoes.VeraoInicio = CDate(mskVERAO_INI.Text)
                    _estruturaConfiguracoes.VeraoFim = CDate(mskVERAO_FIM.Text)
                Else
                    ' 2000-01-01 for both dates is the no-daylight-saving marker that the receive
                    ' handler recognises.
                    _estruturaConfiguracoes.VeraoInicio = New DateTime(2000, 1, 1)
                    _estruturaConfiguracoes.VeraoFim = New DateTime(2000, 1, 1)
                End If

                'Avanço - Corte
                _estruturaConfiguracoes.Avanco = CType(cboAVANCO.SelectedValue, EPrintPointAdvanceSizeType)
                _estruturaConfiguracoes.Corte = CType(cboTIPO_CORTE.SelectedValue, EPrintPointCutType)

                'Teclado
                _estruturaConfiguracoes.TecladoHabilitado = chkHABILITAR_TECLADO.Checked
                ' Keyboard and badge codes are copied even when the feature is disabled, so the
                ' structure always reflects what the combos show.
                _estruturaConfiguracoes.TecladoCodUsado = CType(cboTECLADO_COD_USADO.SelectedValue, EPrintPointAccessType)
                _estruturaConfiguracoes.TecladoAutenticacao = CType(cboTECLADO_AUTENTICACAO.SelectedValue, EPrintPointAuthenticationType)

                'Cartão
                _estruturaConfiguracoes.CrachaHabilitado = chkHABILITAR_CRACHA.Checked
                _estruturaConfiguracoes.CrachaCodUsado = CType(cboCRACHA_COD_USADO.SelectedValue, EPrintPointAccessType)
                _estruturaConfiguracoes.CrachaAutenticacao = CType(cboCRACHA_AUTENTICACAO.SelectedValue, EPrintPointAuthenticationType)

                'Biometria
                _estruturaConfiguracoes.BiometriaAutenticacao = CType(cboBIOMETRIA_AUTENTICACAO.SelectedValue, EPrintPointBiometricAuthenticationType)

                'Verificação 1N
                _estruturaConfiguracoes.Habilitar1N = chkHABILITAR_1N.Checked
                ' Like the other settings, the 1:N authentication is copied whether or not 1:N is
                ' enabled.
                _estruturaConfiguracoes.Autenticacao1N = CType(cbo1N_AUTENTICACAO.SelectedValue, EPrintPointAuthenticationTypeIdentification)

                'Porta de Comunicação
                _estruturaConfiguracoes.Porta = CInt(txtPORTA.Text)

                'Salva no USB
                If chkSALVAR_USB.Checked Then
                    ' Nothing is sent on the USB path. The drive list is filled and the panel
                    ' shown, and btnDRIVE_OK_Click later writes the same _estruturaConfiguracoes
                    ' to a file.
                    EncherComboDrives()
                    pnlSELECIONAR_DRIVE.Visible = True

                Else

                    If Sessao.ReportarEventosOnline Then
                        Utils.CriarCanalComunicacaoOnline()

                        'Envia configurações completas
                        If _alterouDados OrElse modeloSelecionado = WatchProtocolType.PONTO4ONLINE Then
                            ' A full send happens when credential data changed or the model is
                            ' PONTO4ONLINE; every other case sends only the partial settings.
                            retorno = Utils.ServicoOnline.EnviarConfiguracoesMadisDimep(Sessao.NumeroEquipamento, _estruturaConfiguracoes)
                        Else
                            'Envia configurações parciais
                            retorno = Utils.ServicoOnline.EnviarConfiguracoesParciaisMadisDimep(Sessao.NumeroEquipamento, _estruturaConfiguracoes)
                        End If
                        ' Date and time are sent too; an error of the settings is what the user sees.
                        Dim retornoDataHora As Comunicacao.RetornoComunicacao = Utils.ServicoOnline.EnviarDataHoraMadisDimep(Sessao.NumeroEquipamento)
                        ' When the settings succeed, the date/time result takes their place, so a
                        ' date/time failure is still reported.
                        If Not retorno.Erro Then retorno = retornoDataHora
                    Else
                        ' On the direct path the date and time go first, but that result is
                        ' replaced by the settings call below, so only the settings outcome
                        ' reaches the message.
                        retorno = m_comunicacao.EnviarDataHora

                        'Envia configurações completas
                        If _alterouDados OrElse modeloSelecionado = WatchProtocolType.PONTO4ONLINE Then
                            retorno = m_comunicacao.EnviarConfiguracoes(_estruturaConfiguracoes)
                        Else
                            'Envia configurações parciais
                            retorno = m_comunicacao.EnviarConfiguracoesParciais(_estruturaConfiguracoes)
                        End If

                    End If

                End If

            End If

        Catch serviceModelEx As EndpointNotFoundException
            'Quando não for possível alcançar o servidor online.
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao enviar configurações para o equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try

        If retorno.Erro Then
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
        Else

            ' While the drive panel is visible, the success message belongs to btnDRIVE_OK_Click,
            ' so none is shown here.
            If pnlSELECIONAR_DRIVE.Visible = False Then
                MsgBox("Configurações enviadas com sucesso", MsgBoxStyle.Information)
            End If

        End If

    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If Me.SalvarConfigs Then
            ' The form closes only when the settings were saved; on failure it stays open so the
            ' user can correct them.
            Me.Close()
        End If

    End Sub

    Private Sub optNSR_PRIMEIRO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNSR_PRIMEIRO.CheckedChanged

        ' CheckedChanged also fires when an option loses its check, so each option handler acts
        ' only when its own option becomes checked. It enables just the input that option uses.
        If optNSR_PRIMEIRO.Checked = True Then
            mskDATA_MRP.Enabled = False
            btnDATA_MRP.Enabled = False
            txtNSR.Enabled = False
        End If

    End Sub

    Private Sub optNSR_DATA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNSR_DATA.CheckedChanged

        ' The date option enables the date mask and its button and moves focus there for typing.
        If optNSR_DATA.Checked = True Then
            mskDATA_MRP.Enabled = True
            mskDATA_MRP.Focus()
            btnDATA_MRP.Enabled = True
            txtNSR.Enabled = False
        End If

    End Sub

    Private Sub optNSR_NSR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNSR_NSR.CheckedChanged

        ' The NSR option enables only the NSR text box and focuses it.
        If optNSR_NSR.Checked = True Then
            mskDATA_MRP.Enabled = False
            btnDATA_MRP.Enabled = False
            txtNSR.Enabled = True
            txtNSR.Focus()
        End If

    End Sub

    Private Sub btnDATA_MRP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_MRP.Click

        mc.Location = New Point(243, 214)
        mc.Tag = "mrp"
        If IsDate(mskDATA_MRP.Text) Then
            mc.SetDate(CDate(mskDATA_MRP.Text))
        End If
        mc.BringToFront()
        mc.Visible = True

    End Sub

    Private Sub btnENVIAR_REPOSICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR_REPOSICIONAR.Click

        ' dataMrp stays at the DateTime default and nsr stays empty unless their option is chosen.
        ' The branches below pick the overload from whichever value is set and call the
        ' no-argument overload when neither is.
        Dim dataMrp As DateTime = Nothing
        Dim nsr As String = String.Empty

        If (optNSR_DATA.Checked) Then

            ' TryParse uses the current culture; a failure stops here before any connection is
            ' made.
            If Not DateTime.TryParse(mskDATA_MRP.Text, dataMrp) Then
                MsgBox("Preencha a data corretamente", MsgBoxStyle.Exclamation)
                mskDATA_MRP.Focus()
                Exit Sub
            End If

        ElseIf (optNSR_NSR.Checked) Then

            ' The NSR text is passed as typed. An empty NSR box makes nsr empty, so the
            ' no-argument overload is called, the same call the first option makes.
            nsr = txtNSR.Text

        End If

        Dim retorno As New Comunicacao.RetornoComunicacao()

        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

        Try
            If Sessao.ReportarEventosOnline Then

                Utils.CriarCanalComunicacaoOnline()

                ' A successfully parsed date differs from the default, so the date overload wins
                ' whenever the date option was used.
                If dataMrp <> Nothing Then
                    retorno = Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(Sessao.NumeroEquipamento, dataMrp)
                ElseIf nsr <> String.Empty Then
                    retorno = Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(Sessao.NumeroEquipamento, nsr)
                Else
                    retorno = Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(Sessao.NumeroEquipamento)
                End If
            Else
                If dataMrp <> Nothing Then
                    retorno = m_comunicacao.ReposicionarPonteiroMRP(dataMrp)
                ElseIf nsr <> String.Empty Then
                    retorno = m_comunicacao.ReposicionarPonteiroMRP(nsr)
                Else
                    retorno = m_comunicacao.ReposicionarPonteiroMRP()
                End If
            End If

        Catch serviceModelEx As EndpointNotFoundException
            'Quando não for possível alcançar o servidor online.
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao reposicionar o ponteiro"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try

        ' The outcome is shown once, after the channel has been closed.
        If retorno.Erro Then
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
        Else
            MsgBox("Ponteiro da MRP reposicionado com sucesso", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub chkVERAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVERAO.CheckedChanged

        ' The date masks and their buttons follow the checkbox in both directions.
        mskVERAO_INI.Enabled = chkVERAO.Checked
        btnVERAO_INI.Enabled = chkVERAO.Checked
        mskVERAO_FIM.Enabled = chkVERAO.Checked
        btnVERAO_FIM.Enabled = chkVERAO.Checked

        If chkVERAO.Checked = False Then
            ' Unchecking clears both dates, so stale dates cannot be sent. The send handler does
            ' not read the masks while the box is unchecked.
            mskVERAO_INI.Text = ""
            mskVERAO_FIM.Text = ""
        End If

    End Sub

#End Region

#Region "Eventos Aba Relógio"

    Private Sub cboMODELO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMODELO.SelectedIndexChanged

        ' The handler returns when SelectedValue is Nothing or not an Integer. This guard is what
        ' the DirectCast to WatchProtocolType below relies on.
        If cboMODELO.SelectedValue Is Nothing OrElse cboMODELO.SelectedValue.GetType IsNot GetType(Integer) Then
            Exit Sub
        End If

        'Verifica se o modelo é o Ponto4 Online
        Dim isPonto4Online As Boolean = DirectCast(cboMODELO.SelectedValue, WatchProtocolType) = WatchProtocolType.PONTO4ONLINE

        'Desabilita os componentes da tela, caso o equipamento seja Ponto4 Online
        btnRECEBER.Enabled = (Not isPonto4Online)
        ' For PONTO4ONLINE, receiving, repositioning, feed, cut and firmware are all disabled.
        btnENVIAR_REPOSICIONAR.Enabled = (Not isPonto4Online)
        cboAVANCO.Enabled = (Not isPonto4Online)
        cboTIPO_CORTE.Enabled = (Not isPonto4Online)
        txtFIRMWARE.Enabled = (Not isPonto4Online)

        optNSR_PRIMEIRO.Enabled = (Not isPonto4Online)
        ' Only the first-record and date options are disabled; the NSR option stays usable and is
        ' forced below.
        optNSR_DATA.Enabled = (Not isPonto4Online)

        If isPonto4Online Then

            'Utiliza a opção de NSR fixo, e limpa o campo Firmware
            optNSR_NSR.Checked = True
            txtFIRMWARE.Text = ""

            'Remove os TabPages
            tbcCONFIGS.TabPages.Remove(tbpENTRADA_DADOS)
            ' TabPages.Remove does nothing when the page is already gone, so selecting
            ' PONTO4ONLINE twice is harmless.
            tbcCONFIGS.TabPages.Remove(tbpBIOMETRIA)

        Else

            'Configurações padrão para os equipamentos que não são Ponto4 Online

            'Habilita as abas caso tenham sido removidas anteriormente - quando o modelo selecionado foi o Ponto4 Online
            If Not tbcCONFIGS.TabPages.Contains(tbpENTRADA_DADOS) Then
                ' The data-entry tab is inserted before the biometrics tab, so the biometrics
                ' Insert(2) lands after it and both return to their positions after the first tab.
                tbcCONFIGS.TabPages.Insert(1, tbpENTRADA_DADOS)
            End If

            If Not tbcCONFIGS.TabPages.Contains(tbpBIOMETRIA) Then
                tbcCONFIGS.TabPages.Insert(2, tbpBIOMETRIA)
            End If

        End If

        ' The credential controls are adjusted after every model change, whichever branch ran.
        Me.AjustarCredenciais()

        ' Each model change overwrites the port with that model's default, discarding any port
        ' typed earlier.
        txtPORTA.Text = If((DirectCast(cboMODELO.SelectedValue, WatchProtocolType) = WatchProtocolType.PONTO4ONLINE), PORTA_MD1704, PORTA_TCP)

    End Sub

    ''' <summary>
    ''' The credential list, its selection buttons and the RSA link are usable only when
    ''' VerificarPrintPointIII returns True for the selected index; otherwise the tip panel is
    ''' shown. The check uses SelectedIndex, not SelectedValue.
    ''' </summary>
    Private Sub AjustarCredenciais()

        'Força visible a partir do modelo nao adaptado para ZK 
        Dim modeloZK As Boolean = Me.VerificarPrintPointIII(cboMODELO.SelectedIndex)

        lnkRSA.Visible = modeloZK
        dgvCREDENCIAIS.Enabled = modeloZK
        btnMARCAR_EQUIP.Enabled = modeloZK
        btnDESMARCAR_EQUIP.Enabled = modeloZK
        btnLISTAR.Enabled = modeloZK
        pnlDICA.Visible = (Not modeloZK)

    End Sub

#End Region

#Region "Eventos Aba Dispositivo Pen Drive"

    Private Sub btnDRIVE_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_OK.Click

        ' A negative index means no drive is selected in the list.
        If cboDRIVE.SelectedIndex < 0 Then
            MsgBox("Você deve selecionar um dispositivo", MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()
            Exit Sub
        End If
        ' The button is disabled while the file is written so a second click cannot start another
        ' save. It is re-enabled whether or not the save worked.
        btnDRIVE_OK.Enabled = False
        ' A backslash is appended so the drive value becomes a root directory path. A failed save,
        ' such as a drive removed meanwhile, is logged and shown, and the drive panel stays open.
        Dim salvou As Boolean = False
        Try
            SalvarDadosConfiguracoesArquivoTxt(cboDRIVE.SelectedValue.ToString & "\", _estruturaConfiguracoes)
            salvou = True
        Catch ex As Exception
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        End Try
        btnDRIVE_OK.Enabled = True
        If Not salvou Then
            MsgBox("Houve um erro ao salvar o arquivo de configurações", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' On success the panel closes and this handler shows the message that btnENVIAR_Click held
        ' back.
        pnlSELECIONAR_DRIVE.Visible = False
        MsgBox("Arquivo de configurações salvo com sucesso", MsgBoxStyle.Information)


    End Sub

    Private Sub btnDRIVE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_FECHAR.Click

        ' Closing the panel drops the USB save; nothing was sent to the equipment on that path.
        pnlSELECIONAR_DRIVE.Visible = False

    End Sub

#End Region

#Region "Eventos Alteração de Dados"

    Private Sub cboTECLADO_COD_USADO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTECLADO_COD_USADO.SelectedIndexChanged
        ' Each credential combo change sets the flag. The next send then needs maintenance mode
        ' for models other than PONTO4ONLINE and always sends the full settings.
        _alterouDados = True
    End Sub

    Private Sub cboTECLADO_AUTENTICACAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTECLADO_AUTENTICACAO.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub cboCRACHA_COD_USADO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCRACHA_COD_USADO.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub cboCRACHA_AUTENTICACAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCRACHA_AUTENTICACAO.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub cboBIOMETRIA_AUTENTICACAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBIOMETRIA_AUTENTICACAO.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub cbo1N_AUTENTICACAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo1N_AUTENTICACAO.SelectedIndexChanged
        _alterouDados = True
    End Sub

#End Region

#Region "Eventos RSA"

    Private Sub lnkRSA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRSA.LinkClicked

        ' The RSA panel opens with focus on the user field.
        pnlRSA.Visible = True
        txtUSUARIO.Focus()

    End Sub

    Private Sub btnFECHAR_RSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFECHAR_RSA.Click

        pnlRSA.Visible = False

    End Sub

#End Region

#Region "Eventos Cadastro de Funcionario"

    Private Sub btnAPAGAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_EQUIP.Click

        Dim retorno As New Comunicacao.RetornoComunicacao()
        Dim lstCredenciais As New List(Of Comunicacao.Credencial)

        'Verifica se o relógio é um PrintPoint III
        Dim apagarSelecionadosPrintPointIII As Boolean = VerificarPrintPointIII(cboMODELO.SelectedIndex)

        ' Nothing is read or contacted unless the user confirms.
        If MsgBox("Deseja realmente excluir os cadastros?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then

            Try

                'Salva as credenciais do DatagridView
                For Each row As DataGridViewRow In dgvCREDENCIAIS.SelectedRows
                    ' Cells are read by the column headers "Nº Identificador" and "Nº PIS/Pasep",
                    ' so the grid must use those names. An empty cell makes ToString throw, which
                    ' the generic catch reports.
                    lstCredenciais.Add(New Comunicacao.Credencial() With {
                                        .Identificador = row.Cells("Nº Identificador").Value.ToString,
                                        .Pis = row.Cells("Nº PIS/Pasep").Value.ToString
                                        })
                Next

                m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

                If Sessao.ReportarEventosOnline Then
                    Utils.CriarCanalComunicacaoOnline()

                    ' PrintPoint III deletes only the credentials of the selected rows. Other
                    ' models delete all registrations, and the list built above is not used.
                    If apagarSelecionadosPrintPointIII Then
                        retorno = Utils.ServicoOnline.ApagarCadastroDeFuncionariosMadisDimep(Sessao.NumeroEquipamento, lstCredenciais)
                    Else
                        retorno = Utils.ServicoOnline.ApagarCadastroDeFuncionariosMadisDimep(Sessao.NumeroEquipamento)
                    End If
                Else
                    If apagarSelecionadosPrintPointIII Then
                        retorno = m_comunicacao.ApagarCadastroDeFuncionarios(lstCredenciais)
                    Else
                        retorno = m_comunicacao.ApagarCadastroDeFuncionarios()
                    End If

                End If

            Catch serviceModelEx As EndpointNotFoundException
                'Quando não for possível alcançar o servidor online.
                retorno.Erro = True
                retorno.MensagemErro = "Não foi possível conectar com o servidor online"
            Catch ex As Exception
                retorno.Erro = True
                retorno.MensagemErro = "Houve um erro ao apagar o cadastro de funcionários"
                Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
            Finally
                If Sessao.ReportarEventosOnline Then
                    Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
                End If
            End Try

            If retorno.Erro Then

                ' On error the grid is emptied, so it does not go on showing a list that may no
                ' longer match the equipment.
                dgvCREDENCIAIS.DataSource = Nothing

                MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)

            Else

                ' After a selective delete the grid is reloaded from the equipment in place of a
                ' message, so the deleted rows disappear.
                If apagarSelecionadosPrintPointIII Then
                    'Atualiza lista com as credenciais sem o credencial removido
                    AtualizaListaCredenciaisEquipamento()
                Else
                    MsgBox("Funcionários excluídos com sucesso.", MsgBoxStyle.Information)
                End If
            End If

        End If

    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click

        ' Clearing or setting the selection of every row decides which credentials
        ' btnAPAGAR_EQUIP_Click deletes on PrintPoint III.
        For Each row As DataGridViewRow In dgvCREDENCIAIS.Rows
            row.Selected = False
        Next

    End Sub

    Private Sub btnMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_EQUIP.Click

        For Each row As DataGridViewRow In dgvCREDENCIAIS.Rows
            row.Selected = True
        Next

    End Sub

    Private Sub btnLISTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLISTAR.Click

        ' The list is always reloaded from the equipment, the same way a selective delete
        ' refreshes it.
        AtualizaListaCredenciaisEquipamento()

    End Sub

    Private Sub txtPORTA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPORTA.LostFocus

        ' Non-digits are stripped when the field loses focus, which prepares it for CInt in
        ' btnENVIAR_Click. An empty field still makes CInt throw there, and that is reported as a
        ' send error.
        txtPORTA.Text = Utils.SomenteNumeros(txtPORTA.Text)

    End Sub

#End Region

End Class
