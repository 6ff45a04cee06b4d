' Lets the user view and edit equipment configuration and query the equipment's live status. Load
' builds the Geral helper, then adjusts the screen, fills the combos and loads the saved configs,
' in that order. The status button fetches status either through the online service or directly
' over Comunicacao, picking the LI or standard structure by model, and shows the result in a grid.
' The date buttons share mc, whose Tag tells the DateSelected handler which field receives the
' chosen date.
Imports System.ServiceModel
Imports Galnelia.WatchComm
Imports Galnelia.WatchComm.Comunicacao

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCONFIG
    Inherits System.Windows.Forms.Form

    Private _estruturaConfiguracoes As New Comunicacao.Configuracoes
    ''' <summary>
    ''' Set to True by each of the three checkbox handlers whenever a checkbox changes.
    ''' </summary>
    Private _alterouDados As Boolean
    Private m_valorAtualTipoBiometria As String = String.Empty

    ''' <summary>
    ''' Rebuilt on every status click from the current txtIP text, so an edited IP applies without
    ''' reopening the form.
    ''' </summary>
    Private m_comunicacao As Comunicacao
    Private m_geral As Geral

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnVERAO_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVERAO_INI.Click
        mc.Location = New Point(352, 215)
        mc.Tag = "ini"
        ' IsDate guards CDate, so empty or partly typed masked text leaves mc's current date
        ' unchanged instead of throwing.
        If IsDate(mskVERAO_INI.Text) Then mc.SetDate(CDate(mskVERAO_INI.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnVERAO_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVERAO_FIM.Click
        mc.Location = New Point(352, 242)
        mc.Tag = "fim"
        If IsDate(mskVERAO_FIM.Text) Then mc.SetDate(CDate(mskVERAO_FIM.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The Tag set by the button that opened mc picks the target field; any other Tag writes
        ' nothing but still hides mc.
        Select Case mc.Tag.ToString()
            Case "ini"
                mskVERAO_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskVERAO_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "mrp"
                mskDATA_MRP.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmCONFIG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created before the steps below because the DLL version lookup at the end of Load uses
        ' it.
        m_geral = New Geral(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao)
        ' The label's own text is the format pattern, so Major and Minor fill its {0} and {1}
        ' placeholders.
        lblVERSAO.Text = String.Format(lblVERSAO.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        AjustarTela()
        EncherCombos()
        CarregaConfigs()
        txtVERSAO.Text = m_geral.ObterVersaoDllWatchComm()

        ' These labels and the record-interval control only show when events are reported online.
        Label26.Visible = Sessao.ReportarEventosOnline
        Label27.Visible = Sessao.ReportarEventosOnline
        Label28.Visible = Sessao.ReportarEventosOnline
        nudINTERVALO_RECEBER_REGISTROS.Visible = Sessao.ReportarEventosOnline
    End Sub

    Private Sub frmCONFIG_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtIP.Focus()
    End Sub

    Private Sub chkHABILITAR_TECLADO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHABILITAR_TECLADO.CheckedChanged
        ' Each enable checkbox turns its dependent combos on or off to match its state and marks
        ' the data as changed.
        cboTECLADO_COD_USADO.Enabled = chkHABILITAR_TECLADO.Checked
        cboTECLADO_AUTENTICACAO.Enabled = chkHABILITAR_TECLADO.Checked
        _alterouDados = True
    End Sub

    Private Sub chkHABILITAR_CRACHA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHABILITAR_CRACHA.CheckedChanged
        cboCRACHA_COD_USADO.Enabled = chkHABILITAR_CRACHA.Checked
        cboCRACHA_AUTENTICACAO.Enabled = chkHABILITAR_CRACHA.Checked
        _alterouDados = True
    End Sub

    Private Sub chkHABILITAR_1N_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHABILITAR_1N.CheckedChanged
        cbo1N_AUTENTICACAO.Enabled = chkHABILITAR_1N.Checked
        _alterouDados = True
    End Sub

    Private Sub btnSTATUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSTATUS.Click
        Dim retornoOperacao As New RetornoComunicacao

        Dim estruturaStatusLi As New EstruturaStatusLi
        Dim estruturaStatus As New Comunicacao.EstruturaStatus
        Dim dt As New DataTable

        Dim tipoConfiguracao As org.cesar.dmplight.watchComm.api.WatchProtocolType

        ' The selected model decides both which status structure is filled on the direct path and
        ' which table builder runs afterwards.
        tipoConfiguracao = DirectCast(cboMODELO.SelectedValue, org.cesar.dmplight.watchComm.api.WatchProtocolType)

        m_comunicacao = New Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, txtIP.Text)

        Try
            ' Online mode opens a service channel and asks the server for status. Otherwise the
            ' equipment is queried directly at the typed IP.
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                retornoOperacao = Utils.ServicoOnline.ObterStatusMadisDimep(Sessao.NumeroEquipamento, estruturaStatus)
            Else
                If tipoConfiguracao <> org.cesar.dmplight.watchComm.api.WatchProtocolType.LI Then
                    retornoOperacao = m_comunicacao.ObterStatus(estruturaStatus)
                Else
                    retornoOperacao = m_comunicacao.ObterStatus(estruturaStatusLi)
                End If
            End If

            ' LI models use the Li structure and MontarDataTableLi; every other model uses
            ' EstruturaStatus and MontarDataTable.
            If tipoConfiguracao <> org.cesar.dmplight.watchComm.api.WatchProtocolType.LI Then
                dt = MontarDataTable(estruturaStatus)
            Else
                dt = MontarDataTableLi(estruturaStatusLi)
            End If

        Catch ex1 As EndpointNotFoundException
            ' Caught before the general handler, which would otherwise take it; this failure gets
            ' a connection message and is not logged.
            retornoOperacao.Erro = True
            retornoOperacao.MensagemErro = "Não foi possível conectar com o servidor online"
        Catch ex As Exception
            retornoOperacao.Erro = True
            retornoOperacao.MensagemErro = "Houve um erro ao obter status do equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
        Finally
            ' Runs even after an exception, closing the channel under the same condition that
            ' opened it.
            If Sessao.ReportarEventosOnline Then
                Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If
        End Try

        ' On error the grid is cleared rather than left showing an earlier result.
        If retornoOperacao.Erro Then
            dgvSTATUS.DataSource = Nothing
            MsgBox(retornoOperacao.MensagemErro, MsgBoxStyle.Critical)
        Else
            dgvSTATUS.DataSource = dt
            MsgBox("Status recebido com sucesso", MsgBoxStyle.Information)
        End If
    End Sub

End Class
