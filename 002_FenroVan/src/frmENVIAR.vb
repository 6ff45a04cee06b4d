' Sends date and time, company data or the employee list to a device chosen by
' Sessao.NumeroEquipamento, either through Comunicacao or through the online service when
' Sessao.ReportarEventosOnline is set. Each send runs on a worker task while the UI thread waits
' and pumps messages, with the links disabled until it ends. When the configuration asks for USB
' saving, the employee action instead shows a drive panel, and confirming it converts fun_sai.txt
' into empregad.txt and credenc.txt on the removable drive. Load reads all configuration first,
' and in silent mode it runs the scheduled sends itself and closes the form. envio_ok.txt is
' emptied on load and refilled with one PIS per employee on a USB save.
Imports Galnelia.WatchComm
Imports System.Data
Imports org.cesar.dmplight.watchComm.api
Imports System.IO
Imports System.Text

Public Class frmENVIAR
    ''' <summary>
    ''' All of these are filled in frmENVIAR_Load before any handler runs. IP is passed to ObterIp
    ''' and then given to Comunicacao.
    ''' </summary>
    Private IP, CaminhoArquivoConfigs As String
    Private Modelo As WatchProtocolType
    Private SalvarArquivoUsb As Boolean
    ''' <summary>
    ''' Holds only the digits of the company CPF line from the configuration file. It is appended to
    ''' both header lines of the two USB files for the control_id model only.
    ''' </summary>
    Private m_cpf As String
    Private m_comunicacao As Comunicacao
    Private m_geral As Geral
    Private Sub frmENVIAR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_geral = New Geral(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao)
        ' With no configuration file the message is shown and End stops the whole application, not
        ' just this form.
        If Not m_geral.ObterIp(IP) Then
            m_geral.Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
            End
        End If
        ' Built only after IP has been read, because the connection takes it.
        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, IP)
        CaminhoArquivoConfigs = m_geral.ObterCaminhoArquivoConfigs()
        Modelo = m_geral.ObterModeloEquipamento()
        SalvarArquivoUsb = m_geral.VerificarSalvarUsb()
        m_cpf = Utils.SomenteNumeros(m_geral.RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.CPFEmpresa, Sessao.NumeroEquipamento))
        ' Centres the panels and empties envio_ok.txt before any save can refill it.
        AjustarTela()
        ' Silent mode calls the link handlers directly, passing Nothing as the event args, which
        ' they never read. Date and time go first and then the employee list, and company data is
        ' never sent this way. Each handler still reports its outcome through m_geral.Mensagem.
        If Utils.Silence Then
            If Utils.AgendDataHora Then
                Me.lnkDATA_HORA_LinkClicked(sender, Nothing)
            End If
            If Utils.AgendLista Then
                Me.lnkFUNCIONARIOS_LinkClicked(sender, Nothing)
            End If
            ' Schedules and siren settings cannot be sent from this form, so they only produce a
            ' notice.
            If Utils.AgendHorarios Or Utils.AgendSirene Then
                m_geral.Mensagem("Função não suportada para este equipamento.", MsgBoxStyle.OkOnly)
            End If
            ' Closing from inside Load ends a silent run without the form being used.
            Me.Close()
        End If
    End Sub

    Private Sub AjustarTela()

        Sessao.CentralizaObjeto(pnlENVIANDO, Me)
        Sessao.CentralizaObjeto(pnlSELECIONAR_DRIVE, Me)

        ' Opening with append set to False creates the file or cuts it to zero length.
        Using SW As New StreamWriter(Sessao.CaminhoAplicacao & "envio_ok.txt", False, Encoding.Default)
            SW.Close()
        End Using

    End Sub

    ''' <summary>
    ''' Lists only removable drives, with the drive root such as "E:\" as the value. A drive with
    ''' label "PEN" at E: is shown as "PEN (E:)", and one with no label as "Disco removível (E:)".
    ''' </summary>
    Private Sub EncherComboDrives()
        Dim dt As New DataTable
        dt.Columns.Add("caminho", GetType(String))
        dt.Columns.Add("descricao", GetType(String))
        Dim Drives() As IO.DriveInfo = IO.DriveInfo.GetDrives
        For Each unidade As IO.DriveInfo In Drives
            ' DriveInfo can throw for a drive that is not ready, so such a drive is skipped and
            ' the loop goes on.
            Try
                If unidade.DriveType = IO.DriveType.Removable Then
                    Dim txtCaminho As String = unidade.Name
                    Dim txtLetra As String = txtCaminho.Substring(0, 1)
                    Dim txtVolumeLabel As String = If(String.IsNullOrEmpty(unidade.VolumeLabel) = False, unidade.VolumeLabel, "Disco removível")
                    Dim txtDescricao As String = String.Format("{0} ({1}:)", txtVolumeLabel, txtLetra)
                    dt.Rows.Add(New Object() {txtCaminho, txtDescricao})
                End If
            Catch ex As Exception
            End Try
        Next
        cboDRIVE.DataSource = dt
        cboDRIVE.DisplayMember = "descricao"
        cboDRIVE.ValueMember = "caminho"
        ' With no removable drive the combo stays at index -1, which btnDRIVE_OK_Click rejects.
        If cboDRIVE.Items.Count > 0 Then cboDRIVE.SelectedIndex = 0
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lnkDATA_HORA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDATA_HORA.LinkClicked
        ' The lambda replaces this object with the result of the send. If the send throws, this
        ' initial object stays and the Catch blocks mark it as failed.
        Dim Retorno As New Comunicacao.RetornoComunicacao

        ' The wait loop pumps messages, so the links must be disabled to stop a second send from
        ' starting while one is running.
        HabilitaLinks(False)
        Try
            Dim Task As Threading.Tasks.Task
            If Sessao.ReportarEventosOnline Then
                ' The online channel is opened before the task starts and closed in Finally,
                ' whether the send succeeded or failed.
                Utils.CriarCanalComunicacaoOnline()
                ' The send runs on a worker thread that writes its result into Retorno. The loop
                ' below polls every 50 ms and pumps messages so the form keeps painting while the
                ' device or service answers; what the send throws is thrown again after it, here,
                ' for the Catch blocks.
                Task = New Threading.Tasks.Task(Sub() Retorno = Utils.ServicoOnline.EnviarDataHoraMadisDimep(Sessao.NumeroEquipamento))
            Else
                Task = New Threading.Tasks.Task(Sub() Retorno = m_comunicacao.EnviarDataHora())
            End If
            Task.Start()
            While Not Task.IsCompleted
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            End While
            ' GetAwaiter().GetResult() throws the task's original exception rather than an
            ' AggregateException, so the EndpointNotFoundException catch can match it.
            Task.GetAwaiter().GetResult()
        Catch ex As System.ServiceModel.EndpointNotFoundException
            ' Only the online path can fail this way. It gets its own message and, unlike the
            ' general case, is not logged.
            Retorno.Erro = True
            Retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As System.Exception
            Retorno.Erro = True
            Retorno.MensagemErro = "Houve um erro ao enviar data e hora para o equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try

        ' The outcome is shown only after the channel is closed. The links come back only once the
        ' user dismisses the message.
        If Retorno.Erro Then
            m_geral.Mensagem(Retorno.MensagemErro, MsgBoxStyle.Critical)
        Else
            m_geral.Mensagem("Data e hora enviadas com sucesso", MsgBoxStyle.Information)
        End If

        HabilitaLinks(True)

    End Sub

    Private Sub lnkEMPRESA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEMPRESA.LinkClicked

        ' The maintenance mode warning is skipped in silent mode and for the comprovap model.
        ' Answering No returns before anything is disabled or sent.
        If Utils.Silence = False And Modelo <> WatchProtocolType.comprovap Then
            If MsgBox("Para enviar a empresa será necessário que o REP esteja em modo de manutenção." & vbCrLf & _
                       "Este procedimento deve ser feito pelo técnico na hora da instalação." & vbCrLf & _
                       "Deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If


        Dim Retorno As New Comunicacao.RetornoComunicacao

        HabilitaLinks(False)
        Try
            Dim Task As Threading.Tasks.Task
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                ' The company send uses the same task, polling and channel pattern as
                ' lnkDATA_HORA_LinkClicked.
                Task = New Threading.Tasks.Task(Sub() Retorno = Utils.ServicoOnline.EnviarEmpresaMadisDimep(Sessao.NumeroEquipamento))
            Else
                Task = New Threading.Tasks.Task(Sub() Retorno = m_comunicacao.EnviarEmpresa())
            End If
            Task.Start()
            While Not Task.IsCompleted
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            End While
            Task.GetAwaiter().GetResult()
        Catch ex As System.ServiceModel.EndpointNotFoundException
            Retorno.Erro = True
            Retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As System.Exception
            Retorno.Erro = True
            Retorno.MensagemErro = "Houve um erro ao enviar empresa para o equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try
        ' The links are re-enabled here before the result message, unlike the date and time send.
        HabilitaLinks(True)

        If Retorno.Erro Then
            m_geral.Mensagem(Retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        Else
            m_geral.Mensagem("Empresa enviada com sucesso", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub lnkFUNCIONARIOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFUNCIONARIOS.LinkClicked
        Dim Retorno As New Comunicacao.RetornoComunicacao
        ' With USB saving on, nothing is sent to the device. This only opens the drive panel, and
        ' the files are written later by btnDRIVE_OK_Click.
        If SalvarArquivoUsb Then
            EncherComboDrives()
            pnlSELECIONAR_DRIVE.Visible = True
            pnlSELECIONAR_DRIVE.BringToFront()
            cboDRIVE.Focus()
            Exit Sub
        End If
        HabilitaLinks(False)
        Try
            Dim Task As Threading.Tasks.Task
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                Task = New Threading.Tasks.Task(Sub() Retorno = Utils.ServicoOnline.EnviarFuncionariosMadisDimep(Sessao.NumeroEquipamento))
            Else
                ' The employee send uses the same task, polling and channel pattern as
                ' lnkDATA_HORA_LinkClicked.
                Task = New Threading.Tasks.Task(Sub() Retorno = m_comunicacao.EnviarFuncionarios())
            End If
            Task.Start()
            While Not Task.IsCompleted
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            End While
            Task.GetAwaiter().GetResult()
        Catch ex As System.ServiceModel.EndpointNotFoundException
            Retorno.Erro = True
            Retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As System.Exception
            Retorno.Erro = True
            Retorno.MensagemErro = "Houve um erro ao enviar funcionários para o equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try
        HabilitaLinks(True)

        If Retorno.Erro Then
            m_geral.Mensagem(Retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        Else
            m_geral.Mensagem("Funcionários enviados com sucesso", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' One switch drives both states: the links are enabled exactly when the sending panel is
    ''' hidden.
    ''' </summary>
    Private Sub HabilitaLinks(ByVal Habilitar As Boolean)
        lnkDATA_HORA.Enabled = Habilitar
        lnkFUNCIONARIOS.Enabled = Habilitar
        lnkEMPRESA.Enabled = Habilitar
        pnlENVIANDO.Visible = Not Habilitar
    End Sub

    Private Sub btnDRIVE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_FECHAR.Click
        ' Closing the panel discards the choice and writes nothing.
        pnlSELECIONAR_DRIVE.Visible = False
    End Sub

    Private Sub btnDRIVE_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_OK.Click
        If cboDRIVE.SelectedIndex < 0 Then
            MsgBox("Você deve selecionar um dispositivo", MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()
            Exit Sub
        End If
        ' The save runs on the UI thread, so DoEvents lets the progress panel paint first.
        ' Disabling OK blocks a second save while the loop inside keeps pumping messages.
        btnDRIVE_OK.Enabled = False
        lblENVIANDO.Text = "Salvando dados"
        pnlENVIANDO.Visible = True
        pnlENVIANDO.BringToFront()
        Application.DoEvents()

        ' A failed save, such as a short line in fun_sai.txt or a drive removed meanwhile, is
        ' logged and shown, and the drive panel stays open.
        Dim salvou As Boolean = False
        Try
            ' SelectedValue is the drive root taken from EncherComboDrives, and a backslash is
            ' appended before the file names are added.
            SalvarDadosFuncionarioArquivoTxt(cboDRIVE.SelectedValue.ToString() & "\")
            salvou = True
        Catch ex As Exception
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        End Try

        pnlENVIANDO.Visible = False
        btnDRIVE_OK.Enabled = True
        ' Restores the label text that the device sends show under the same panel.
        lblENVIANDO.Text = "Enviando dados"
        If Not salvou Then
            MsgBox("Houve um erro ao salvar o arquivo de funcionários", MsgBoxStyle.Critical)
            Exit Sub
        End If
        pnlSELECIONAR_DRIVE.Visible = False
        MsgBox("Arquivo de funcionários salvo com sucesso", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Opens all four streams before reading anything. Because none of them appends, each save
    ''' replaces the previous files. If an exception stops it partway, the files keep only what was
    ''' written so far.
    ''' </summary>
    Private Sub SalvarDadosFuncionarioArquivoTxt(caminho As String)

        Dim num_identificacao, nome_funcionario, funcionario_pis, tipo_cartao, cartao As String

        Using SR As New StreamReader(Sessao.CaminhoAplicacao & "fun_sai.txt", Encoding.Default)
            Using SWFuncionarios As New StreamWriter(caminho & "empregad.txt", False, Encoding.Default)
                Using SWCartoes As New StreamWriter(caminho & "credenc.txt", False, Encoding.Default)
                    Using SW As New StreamWriter(Sessao.CaminhoAplicacao & "envio_ok.txt", False, Encoding.Default)

                        ' Each header is "1REP V. 1.00" and then "2" plus the serial padded to 17
                        ' digits. For example, serial "123" becomes "200000000000000123".
                        Dim serial As String = m_geral.ObterSerial()

                        If Modelo = WatchProtocolType.control_id Then
                            SWFuncionarios.WriteLine("1REP V. 1.00" & m_cpf)
                            SWFuncionarios.WriteLine("2" & serial.PadLeft(17, "0") & m_cpf)
                            SWCartoes.WriteLine("1REP V. 1.00" & m_cpf)
                            SWCartoes.WriteLine("2" & serial.PadLeft(17, "0") & m_cpf)
                        Else
                            SWFuncionarios.WriteLine("1REP V. 1.00")
                            SWFuncionarios.WriteLine("2" & serial.PadLeft(17, "0"))
                            SWCartoes.WriteLine("1REP V. 1.00")
                            SWCartoes.WriteLine("2" & serial.PadLeft(17, "0"))
                        End If


                        ' Messages are pumped once per input line so the window stays responsive
                        ' on long lists.
                        Do While Not SR.EndOfStream
                            Application.DoEvents()
                            Dim lncadastro As String = SR.ReadLine()

                            ' Each line of fun_sai.txt is fixed-width: identifier in columns 0-19,
                            ' name in 24-73, PIS in 74-93 and card type in 95. A line shorter than
                            ' 96 characters throws here, and btnDRIVE_OK_Click reports it.
                            num_identificacao = (lncadastro.Substring(0, 20).Trim())
                            nome_funcionario = (Utils.TirarAcentos(lncadastro.Substring(24, 50).Trim()))
                            funcionario_pis = (lncadastro.Substring(74, 20).Trim())
                            tipo_cartao = lncadastro.Substring(95, 1)
                            ' A fixed value written after the 52-character name in each full
                            ' employee record.
                            cartao = "459509"

                            ' envio_ok.txt receives each PIS in input order, including PIS values
                            ' of lines that get no card record.
                            SW.WriteLine(funcionario_pis)

                            ' For PIS "1234567890" with a type other than "E", the record is
                            ' "4001234567890", then the name padded to 52 characters, then the
                            ' fixed value. For other models an "E" line writes only "5" and the
                            ' padded PIS. A PIS longer than 12 characters is not cut.
                            If Modelo = WatchProtocolType.control_id Then
                                SWFuncionarios.WriteLine(If(tipo_cartao = "E", "5", "4") & funcionario_pis.PadLeft(12, "0") & nome_funcionario.PadRight(52) & cartao)
                            ElseIf tipo_cartao = "E" Then
                                SWFuncionarios.WriteLine("5" & funcionario_pis.PadLeft(12, "0"))
                            Else
                                SWFuncionarios.WriteLine("4" & funcionario_pis.PadLeft(12, "0") & nome_funcionario.PadRight(52) & cartao)
                            End If

                            ' The card record is the prefix, then the identifier padded to 20
                            ' digits, then the PIS padded to 12, then "0". For example, identifier
                            ' "77" becomes "00000000000000000077".
                            If Not Utils.EhZero(num_identificacao) Then
                                SWCartoes.WriteLine(If(tipo_cartao = "E", "5", "4") & num_identificacao.PadLeft(20, "0") & funcionario_pis.PadLeft(12, "0") & "0")
                            Else
                                ' When the identifier from the file counts as zero, the one stored
                                ' for this PIS in ultimo_envio_rep is used instead, with quotes
                                ' doubled so the PIS cannot break the literal. Only the first row
                                ' is read.
                                Using dt As DataTable = New BancoDeDados().RetornarTabela("select n_identificador from ultimo_envio_rep where funcionario_pis = '" & funcionario_pis.Replace("'", "''") & "'")
                                    If dt.Rows.Count > 0 Then
                                        num_identificacao = dt.Rows(0)("n_identificador").ToString
                                    End If
                                End Using
                                ' If no stored identifier is found, or it is also zero, the
                                ' employee still appears in empregad.txt but gets no line in
                                ' credenc.txt.
                                If Not Utils.EhZero(num_identificacao) Then
                                    SWCartoes.WriteLine(If(tipo_cartao = "E", "5", "4") & num_identificacao.PadLeft(20, "0") & funcionario_pis.PadLeft(12, "0") & "0")
                                End If
                            End If

                        Loop


                    End Using
                End Using
            End Using
        End Using
    End Sub

End Class
