' Fills, reads and saves the settings shown on the configuration form. Lookup tables built in code
' are bound to the combo boxes. SalvarConfigs validates the fields and writes them one per line to
' the settings file, then saves the last NSR on its own. Other members list removable drives for
' exporting a config.txt built from a Comunicacao.Configuracoes object, load credentials from the
' device or from the online service into a grid, and turn a device status structure into a
' property/value table. Each lookup table keeps its key in an "id" column, which ProcuraItemCombo
' uses to select a row by id, while the settings file stores selected positions for all combos but
' cboTIPO_BIOMETRIA.
Imports Galnelia.WatchComm
Partial Public Class frmCONFIG
    Inherits System.Windows.Forms.Form

    Private Sub EncherComboDrives()
        ' Each row holds the drive's root path ("caminho", the combo's value) and the text shown
        ' to the user ("descricao").
        Dim tbl As DataTable = New DataTable

        tbl.Columns.Add("caminho", GetType(String))
        tbl.Columns.Add("descricao", GetType(String))

        ' Only removable drives that are ready are listed (one that is not, such as an empty card
        ' reader, has no volume label to read). If there are none, the combo is bound to an empty
        ' table and nothing is selected.
        Dim drives As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        For Each driveInfo As System.IO.DriveInfo In drives
            If driveInfo.DriveType = IO.DriveType.Removable AndAlso driveInfo.IsReady Then
                Dim caminho As String = driveInfo.Name
                ' For a root path such as "E:\" this takes "E", so a drive with no volume label is
                ' shown as "Disco removível (E:)".
                Dim diskId As String = caminho.Substring(0, 1)
                Dim descricao As String = If(String.IsNullOrEmpty(driveInfo.VolumeLabel), "Disco removível", driveInfo.VolumeLabel)
                Dim formattedDescricao As String = $"{descricao} ({diskId}:)"
                tbl.Rows.Add(caminho, formattedDescricao)
            End If
        Next

        cboDRIVE.DataSource = tbl
        cboDRIVE.DisplayMember = "descricao"
        cboDRIVE.ValueMember = "caminho"

        ' Setting SelectedIndex to 0 on an empty list throws, so it is set only when at least one
        ' drive was found.
        If cboDRIVE.Items.Count > 0 Then cboDRIVE.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Every table has an Integer "id" and a String "descricao". In the first tables the ids run 0,
    ''' 1, 2… in row order, so the SelectedIndex written by SalvarConfigs equals the id.
    ''' </summary>
    Private Sub EncherCombos()
        Dim tbl As DataTable

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Pequeno")
        tbl.Rows.Add(1, "Médio")
        tbl.Rows.Add(2, "Longo")

        cboAVANCO.DataSource = tbl
        cboAVANCO.DisplayMember = "descricao"
        cboAVANCO.ValueMember = "id"
        cboAVANCO.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Parcial")
        tbl.Rows.Add(1, "Total")

        cboTIPO_CORTE.DataSource = tbl
        cboTIPO_CORTE.DisplayMember = "descricao"
        cboTIPO_CORTE.ValueMember = "id"
        cboTIPO_CORTE.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Nº Identificador")
        tbl.Rows.Add(1, "PIS")

        cboTECLADO_COD_USADO.DataSource = tbl
        cboTECLADO_COD_USADO.DisplayMember = "descricao"
        cboTECLADO_COD_USADO.ValueMember = "id"
        cboTECLADO_COD_USADO.SelectedIndex = 0

        ' Each combo gets its own copy of the table. Two combos bound to the same DataTable share
        ' one position in the form's BindingContext, so changing one would move the other.
        cboCRACHA_COD_USADO.DataSource = tbl.Copy
        cboCRACHA_COD_USADO.DisplayMember = "descricao"
        cboCRACHA_COD_USADO.ValueMember = "id"
        cboCRACHA_COD_USADO.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Não solicita autenticação")
        tbl.Rows.Add(1, "Apenas senha")
        tbl.Rows.Add(2, "Apenas biometria")
        tbl.Rows.Add(3, "Biometria caso exista, senão senha")
        tbl.Rows.Add(4, "Ambos")

        cboTECLADO_AUTENTICACAO.DataSource = tbl
        cboTECLADO_AUTENTICACAO.DisplayMember = "descricao"
        cboTECLADO_AUTENTICACAO.ValueMember = "id"
        cboTECLADO_AUTENTICACAO.SelectedIndex = 0

        cboCRACHA_AUTENTICACAO.DataSource = tbl.Copy
        cboCRACHA_AUTENTICACAO.DisplayMember = "descricao"
        cboCRACHA_AUTENTICACAO.ValueMember = "id"
        cboCRACHA_AUTENTICACAO.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Não permite sem digital")
        tbl.Rows.Add(1, "Permite sem digital")

        cboBIOMETRIA_AUTENTICACAO.DataSource = tbl
        cboBIOMETRIA_AUTENTICACAO.DisplayMember = "descricao"
        cboBIOMETRIA_AUTENTICACAO.ValueMember = "id"
        cboBIOMETRIA_AUTENTICACAO.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        ' These ids start at 1, so position and id differ (position 0 is id 1). This is why
        ' SalvarConfigs writes SelectedValue for this combo instead of SelectedIndex.
        tbl.Rows.Add(1, "Indefinido")
        tbl.Rows.Add(2, "Sagem")
        tbl.Rows.Add(3, "Suprema")

        cboTIPO_BIOMETRIA.DisplayMember = "descricao"
        cboTIPO_BIOMETRIA.ValueMember = "id"
        cboTIPO_BIOMETRIA.DataSource = tbl
        cboTIPO_BIOMETRIA.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        tbl.Rows.Add(0, "Não solicita autenticação")
        tbl.Rows.Add(1, "Apenas senha")

        cbo1N_AUTENTICACAO.DataSource = tbl
        cbo1N_AUTENTICACAO.DisplayMember = "descricao"
        cbo1N_AUTENTICACAO.ValueMember = "id"
        cbo1N_AUTENTICACAO.SelectedIndex = 0

        tbl = New DataTable
        tbl.Columns.Add("id", GetType(Integer))
        tbl.Columns.Add("descricao", GetType(String))

        ' The labels depend on Utils.UsaMADIS. Three rows share id 12, so only the row position
        ' tells them apart. That position is what SalvarConfigs writes and what it passes to
        ' VerificarPrintPointIII.
        tbl.Rows.Add(4, If(Utils.UsaMADIS, "MD REP", "PrintPoint II"))
        tbl.Rows.Add(6, If(Utils.UsaMADIS, "MD 0705", "MiniPrint"))
        tbl.Rows.Add(5, If(Utils.UsaMADIS, "MD 1704", "PrintPoint LI"))
        tbl.Rows.Add(12, If(Utils.UsaMADIS, "MD REP EVO", "PrintPoint III"))
        tbl.Rows.Add(12, If(Utils.UsaMADIS, "MD 0706", "Smart Point"))
        tbl.Rows.Add(12, If(Utils.UsaMADIS, "MD REP EVO II", "Smart Print"))

        cboMODELO.DataSource = tbl
        cboMODELO.DisplayMember = "descricao"
        cboMODELO.ValueMember = "id"
        cboMODELO.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Receives a row position in cboMODELO, not an id. Positions 3, 4 and 5 are the last three
    ''' models, all of which have id 12.
    ''' </summary>
    Private Function VerificarPrintPointIII(modelo As Integer) As Boolean

        Select Case modelo
            Case 3, 4, 5
                Return True
            Case Else
                Return False
        End Select

    End Function

    Private Sub AjustarTela()

        ' Both panels are centred on the form before the credential controls are adjusted.
        Sessao.CentralizaObjeto(pnlSELECIONAR_DRIVE, Me)
        Sessao.CentralizaObjeto(pnlRSA, Me)

        AjustarCredenciais()

    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, switches to the relevant tab,
    ''' focuses the field and returns False before anything is written. True means both the settings
    ''' file and the NSR were saved.
    ''' </summary>
    Private Function SalvarConfigs() As Boolean

        If String.IsNullOrEmpty(txtIP.Text.Trim()) Then
            MsgBox("Preencha o IP corretamente", MsgBoxStyle.Exclamation)
            tbcCONFIGS.SelectedTab = tbpGERAL
            txtIP.Focus()
            Return False
        End If

        If chkVERAO.Checked Then
            If Not IsDate(mskVERAO_INI.Text) Then
                MsgBox("Preencha o início do horário de verão corretamente", MsgBoxStyle.Exclamation)
                tbcCONFIGS.SelectedTab = tbpGERAL
                mskVERAO_INI.Focus()
                Return False
            End If
            If Not IsDate(mskVERAO_FIM.Text) Then
                MsgBox("Preencha o fim do horário de verão corretamente", MsgBoxStyle.Exclamation)
                tbcCONFIGS.SelectedTab = tbpGERAL
                mskVERAO_FIM.Focus()
                Return False
            End If
        End If

        If String.IsNullOrEmpty(txtPORTA.Text.Trim()) Then
            MsgBox("Preencha o campo Porta corretamente", MsgBoxStyle.Exclamation)
            tbcCONFIGS.SelectedTab = tbpGERAL
            txtPORTA.Focus()
            Return False
        End If

        ' A change of biometric type only warns and switches to the biometrics tab. Saving still
        ' goes ahead.
        If m_valorAtualTipoBiometria <> cboTIPO_BIOMETRIA.SelectedValue.ToString Then
            MsgBox("É preciso receber as biometrias do equipamento, pois o tipo de biometria foi alterado", MsgBoxStyle.Exclamation)
            tbcCONFIGS.SelectedTab = tbpBIOMETRIA
        End If

        ' A valid CPF is required only for model positions 3 to 5, such as position 3 (PrintPoint
        ' III or MD REP EVO).
        If VerificarPrintPointIII(cboMODELO.SelectedIndex) AndAlso Not ValidarCPF(txtCPF.Text) Then
            MsgBox("Preencha o CPF corretamente", MsgBoxStyle.Exclamation)
            txtCPF.Focus()
            Return False
        End If

        ' The file is overwritten in the system's default ANSI encoding. The order of the
        ' WriteLine calls is the file layout, so inserting or moving a line shifts every later
        ' value. Booleans are written as "True" or "False".
        Using escritor As IO.StreamWriter = New IO.StreamWriter(m_geral.ObterCaminhoArquivoConfigs, False, System.Text.Encoding.Default)

            escritor.WriteLine(txtIP.Text)
            escritor.WriteLine(mskVERAO_INI.Text)
            escritor.WriteLine(mskVERAO_FIM.Text)
            escritor.WriteLine(cboAVANCO.SelectedIndex.ToString())
            escritor.WriteLine(cboTIPO_CORTE.SelectedIndex.ToString())
            escritor.WriteLine(chkHABILITAR_TECLADO.Checked.ToString())
            escritor.WriteLine(cboTECLADO_COD_USADO.SelectedIndex.ToString())
            escritor.WriteLine(cboTECLADO_AUTENTICACAO.SelectedIndex.ToString())
            escritor.WriteLine(chkHABILITAR_CRACHA.Checked.ToString())
            escritor.WriteLine(cboCRACHA_COD_USADO.SelectedIndex.ToString())
            escritor.WriteLine(cboCRACHA_AUTENTICACAO.SelectedIndex.ToString())
            escritor.WriteLine(cboBIOMETRIA_AUTENTICACAO.SelectedIndex.ToString())
            escritor.WriteLine(chkHABILITAR_1N.Checked.ToString())
            escritor.WriteLine(cbo1N_AUTENTICACAO.SelectedIndex.ToString())
            escritor.WriteLine(txtFIRMWARE.Text)
            escritor.WriteLine(cboMODELO.SelectedIndex.ToString())
            escritor.WriteLine(chkSALVAR_USB.Checked.ToString())
            escritor.WriteLine(txtUSUARIO.Text)
            escritor.WriteLine(txtSENHA.Text)
            escritor.WriteLine(txtCPF.Text)
            escritor.WriteLine(txtEXPOENTE.Text)
            escritor.WriteLine(txtCHAVE_RSA.Text)
            escritor.WriteLine(txtPORTA.Text)
            ' The id (1–3) is written here, not the position.
            escritor.WriteLine(cboTIPO_BIOMETRIA.SelectedValue.ToString())
            escritor.WriteLine(nudINTERVALO_RECEBER_REGISTROS.Value.ToString())

            escritor.Close()

        End Using

        ' The last NSR is kept apart from the settings file and is saved only after that file has
        ' been written.
        m_geral.SalvarUltimoNsr(txtNSR.Text)

        Return True

    End Function

    ''' <summary>
    ''' Writes the settings that the clock takes from a pen drive, one per line, to config.txt in the
    ''' given folder, which ends with a backslash.
    ''' </summary>
    Private Sub SalvarDadosConfiguracoesArquivoTxt(ByVal caminho As String, ByVal configuracoes As Comunicacao.Configuracoes)

        Using escritor As IO.StreamWriter = New IO.StreamWriter(caminho & "config.txt", False, System.Text.Encoding.Default)

            ' In a custom format, "/" becomes the current culture's date separator, so the written
            ' date follows the machine's regional settings.
            escritor.WriteLine(configuracoes.VeraoInicio.ToString("dd/MM/yyyy"))
            escritor.WriteLine(configuracoes.VeraoFim.ToString("dd/MM/yyyy"))
            ' Enum values are written as their integer codes rather than their names.
            escritor.WriteLine(CInt(configuracoes.Avanco))
            escritor.WriteLine(CInt(configuracoes.Corte))
            escritor.WriteLine(configuracoes.TecladoHabilitado.ToString())
            escritor.WriteLine(CInt(configuracoes.TecladoCodUsado))
            escritor.WriteLine(CInt(configuracoes.TecladoAutenticacao))
            escritor.WriteLine(configuracoes.CrachaHabilitado.ToString())
            escritor.WriteLine(CInt(configuracoes.CrachaCodUsado))
            escritor.WriteLine(CInt(configuracoes.CrachaAutenticacao))
            escritor.WriteLine(CInt(configuracoes.BiometriaAutenticacao))
            escritor.WriteLine(configuracoes.Habilitar1N.ToString())
            escritor.WriteLine(CInt(configuracoes.Autenticacao1N))
            escritor.WriteLine(configuracoes.Porta)

        End Using

    End Sub

    Private Sub ProcuraItemCombo(ByRef cbo As Galnelia.ControlsNet.secCOMBOBOX, ByVal ID As Integer)

        ' The selection is cleared first so that an id with no match leaves nothing selected,
        ' rather than the previous item. Every item must be a DataRowView with an "id" column, or
        ' the cast throws.
        cbo.SelectedIndex = -1

        For i = 0 To cbo.Items.Count - 1
            If CType(CType(cbo.Items(i), DataRowView)("id"), Integer) = ID Then
                cbo.SelectedIndex = i
                Exit For
            End If
        Next

    End Sub

    Private Sub AtualizaListaCredenciaisEquipamento()

        Dim listaCredenciais As List(Of Comunicacao.Credencial) = New List(Of Comunicacao.Credencial)
        Dim retorno As Comunicacao.RetornoComunicacao = New Comunicacao.RetornoComunicacao

        ' A new Comunicacao is built on every call, using the IP currently typed in txtIP.
        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

        Try

            ' In online mode the credentials come from the online service for this equipment
            ' number. Otherwise they are read directly from the device.
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                retorno = Utils.ServicoOnline.ObterCredenciaisMadisDimep(Sessao.NumeroEquipamento, listaCredenciais)
            Else
                retorno = m_comunicacao.ObterCredenciais(listaCredenciais)
            End If

        Catch ex2 As ServiceModel.EndpointNotFoundException
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao obter credenciais"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            ' The online channel is closed under the same condition that opened it, whether or not
            ' the call succeeded.
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try


        ' On error the grid is cleared, so stale credentials are not left on screen.
        If retorno.Erro Then
            dgvCREDENCIAIS.DataSource = Nothing
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
            Return
        End If

        Dim dtCredenciais As DataTable = New DataTable()
        dtCredenciais.Columns.Add("Nº Identificador", GetType(String))
        dtCredenciais.Columns.Add("Nº PIS/Pasep", GetType(String))

        For Each cred As Comunicacao.Credencial In listaCredenciais

            Dim dr = dtCredenciais.NewRow
            dr("Nº Identificador") = cred.Identificador
            dr("Nº PIS/Pasep") = cred.Pis
            dtCredenciais.Rows.Add(dr)

        Next

        dgvCREDENCIAIS.DataSource = dtCredenciais

    End Sub

    ''' <summary>
    ''' Checks the two CPF check digits using modulo 11. Any input that is not 11 digits after
    ''' stripping non-digits, or that throws along the way, returns False.
    ''' </summary>
    Private Function ValidarCPF(ByVal cpf As String) As Boolean

        Try

            Dim invalidos() As String = {"00000000000", "11111111111", "22222222222", "33333333333", "44444444444",
                                         "55555555555", "66666666666", "77777777777", "88888888888", "99999999999"}

            cpf = Utils.SomenteNumeros(cpf)

            ' Sequences of one repeated digit pass the checksum, so they are rejected here
            ' explicitly.
            If cpf.Length <> 11 OrElse invalidos.Contains(cpf) Then Return False

            Dim cont As Integer
            ' Pass 0 weights the first 9 digits 10 down to 2 and checks digit 10. Pass 1 weights
            ' the first 10 digits 11 down to 2 and checks digit 11.
            For cont = 0 To 1

                Dim soma As Integer = 0, dig As Integer
                Dim i As Integer
                For i = 0 To 8 + cont
                    soma = soma + Val(cpf.Substring(i, 1)) * (10 + cont - i)
                Next

                ' The expression in parentheses is soma mod 11. For example, a sum of 295 leaves
                ' 9, giving digit 2. Remainders 0 and 1 give 11 and 10, which are mapped to 0
                ' below.
                dig = 11 - (soma - Int(soma / 11) * 11)

                If dig = 10 OrElse dig = 11 Then
                    dig = 0
                End If

                If dig <> Val(cpf.Substring(9 + cont, 1)) Then
                    Return False
                End If

            Next

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a two-column table with one row per status field for display. Numeric values are
    ''' stored as text because the "Valor" column is String.
    ''' </summary>
    Private Function MontarDataTableLi(status As Comunicacao.EstruturaStatusLi) As DataTable

        Dim dataTable As DataTable = New DataTable
        dataTable.Columns.Add("Propriedade", GetType(String))
        dataTable.Columns.Add("Valor", GetType(String))

        Dim dr As DataRow = dataTable.NewRow()
        dr("Propriedade") = "Capacidade de Registros"
        dr("Valor") = status.CapacidadeRegistros
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade total de Registros"
        dr("Valor") = status.QuantidadeRegistros
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Capacidade de Digitais"
        dr("Valor") = status.CapacidadeDigitais
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade de Usuários"
        dr("Valor") = status.QuantidadeUsuarios
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade de Supervisores"
        dr("Valor") = status.QuantidadeSupervisores
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade de Senhas"
        dr("Valor") = status.QuantidadeSenhas
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade de Digitais"
        dr("Valor") = status.QuantidadeDigitais
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Quantidade de Usuários"
        dr("Valor") = status.QuantidadeUsuarios
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Versão do Firmware"
        dr("Valor") = status.VersaoFirmware
        dataTable.Rows.Add(dr)

        dr = dataTable.NewRow()
        dr("Propriedade") = "Versão da MRP"
        dr("Valor") = status.VersaoMrp
        dataTable.Rows.Add(dr)

        Return dataTable

    End Function

End Class
