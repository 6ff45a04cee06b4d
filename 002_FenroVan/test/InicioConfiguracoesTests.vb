Imports System.Collections.ObjectModel
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports Galnelia.WatchComm

''' <summary>
''' The program's start, the settings screen's Concluir and pen-drive save, and the sending screen's
''' reading of the saved settings.
''' </summary>
Public Class InicioConfiguracoesTests

    ''' <summary>
    ''' The first word gives the equipment number and the screen, whatever its case ("env", "REC").
    ''' "bob=" lists equipment numbers and keeps number 0. The second row's switches, plus "/outra",
    ''' end with silence on as well.
    ''' </summary>
    <Theory>
    <InlineData("1 CONFIG", "frmCONFIG", 1, "", "")>
    <InlineData("2 env /DataHora /ONLINE /outra", "frmENVIAR", 2, "datahora online silence", "")>
    <InlineData("3 REC /madis /online", "frmRECEBER", 3, "madis online", "")>
    <InlineData("bob=3,7", "frmBOBINA", 0, "", "3 7")>
    <InlineData("bob=3,4 /online", "frmBOBINA", 0, "online", "3 4")>
    Public Sub InicioAbreATelaDoTipoComAsChaves(argumentos As String, tela As String, numero As Integer, ligadas As String, bobinas As String)
        ' The session starts at equipment 0, the number the bob rows keep.
        PrepararSessao(0)
        Dim aplicacao = Global.FenroVan.My.MyProject.Application
        ' The arguments are split on spaces, as the command line would give them.
        Dim lista As New ReadOnlyCollection(Of String)(argumentos.Split(" "c))
        ' InternalCommandLine is the non-public property behind CommandLineArgs; setting it makes
        ' the startup handler read this list.
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(aplicacao, lista)

        ' The startup handler is called directly, with no sender.
        Chamar(aplicacao, "MyApplication_Startup", Nothing, New StartupEventArgs(lista))

        ' MainForm is protected on WindowsFormsApplicationBase, hence the reflection; its type
        ' name tells which screen the arguments chose.
        Assert.Equal(tela, GetType(WindowsFormsApplicationBase).GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(aplicacao).GetType().Name)
        Assert.Equal(numero, Sessao.NumeroEquipamento)
        ' Each switch is paired with its flag, and the expected text names the ones that are on,
        ' in this order.
        Dim chaves = {("datahora", Utils.AgendDataHora), ("madis", Utils.UsaMADIS), ("online", Sessao.ReportarEventosOnline), ("silence", Utils.Silence)}
        Assert.Equal(ligadas, String.Join(" ", chaves.Where(Function(c) c.Item2).Select(Function(c) c.Item1)))
        ' The bob equipment numbers joined by spaces, or empty for rows without "bob=".
        Assert.Equal(bobinas, String.Join(" ", Utils.ListaEquipamentosBobina))
    End Sub

    <Fact>
    Public Sub ConcluirGravaAsConfiguracoesQueOProximoInicioMostra()
        Dim pasta As String = PrepararSessao(1)

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            ' Position 3, PrintPoint III, asks for the employer's CPF.
            tela.cboMODELO.SelectedIndex = 3
            tela.txtIP.Text = "127.0.0.1"
            tela.txtPORTA.Text = "3000"
            tela.txtCPF.Text = "11144477735"
            tela.chkVERAO.Checked = True
            tela.mskVERAO_INI.Text = "15/10/2026"
            tela.mskVERAO_FIM.Text = "20/02/2027"
            ' Changing the biometric type makes Concluir warn that the templates must be received
            ' again.
            tela.cboTIPO_BIOMETRIA.SelectedValue = 2
            tela.txtNSR.Text = "42"

            Chamar(tela, "btnCONCLUIR_Click")

            Assert.Equal({"É preciso receber as biometrias do equipamento, pois o tipo de biometria foi alterado"}, mensagens.Textos)
            ' Concluir closes the form after saving, so the form is disposed.
            Assert.True(tela.IsDisposed)
        End Using
        ' The IP is the first line of equipment 1's settings file.
        Assert.Equal("127.0.0.1", File.ReadAllLines(pasta & "configuracoes1.txt")(0))

        ' A new screen loads the saved file. The CPF is compared by its digits only, since the box
        ' may show punctuation.
        Using tela As New frmCONFIG()
            tela.Show()
            Assert.Equal("127.0.0.1", tela.txtIP.Text)
            Assert.Equal("3000", tela.txtPORTA.Text)
            Assert.Equal(3, tela.cboMODELO.SelectedIndex)
            Assert.Equal("11144477735", Utils.SomenteNumeros(tela.txtCPF.Text))
            Assert.True(tela.chkVERAO.Checked)
            Assert.Equal("15/10/2026", tela.mskVERAO_INI.Text)
            Assert.Equal("20/02/2027", tela.mskVERAO_FIM.Text)
            Assert.Equal(2, tela.cboTIPO_BIOMETRIA.SelectedValue)
            Assert.Equal("42", tela.txtNSR.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Each row breaks one field and keeps the IP valid otherwise, so only that field's message
    ''' appears: a blank IP, 31 February as the summer-time start, an empty port, and, at model
    ''' position 5, a CPF whose last digit differs from the one accepted elsewhere.
    ''' </summary>
    <Theory>
    <InlineData("ip", "Preencha o IP corretamente")>
    <InlineData("verao", "Preencha o início do horário de verão corretamente")>
    <InlineData("porta", "Preencha o campo Porta corretamente")>
    <InlineData("cpf", "Preencha o CPF corretamente")>
    Public Sub ConcluirComCampoInvalidoMostraSuaMensagemENaoGrava(campo As String, mensagem As String)
        Dim pasta As String = PrepararSessao(1)

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            tela.txtIP.Text = If(campo = "ip", " ", "127.0.0.1")
            Select Case campo
                Case "verao"
                    tela.chkVERAO.Checked = True
                    tela.mskVERAO_INI.Text = "31/02/2026"
                    tela.mskVERAO_FIM.Text = "20/03/2026"
                Case "porta"
                    tela.txtPORTA.Text = ""
                Case "cpf"
                    tela.cboMODELO.SelectedIndex = 5
                    tela.txtCPF.Text = "11144477736"
            End Select

            Chamar(tela, "btnCONCLUIR_Click")

            Assert.Equal({mensagem}, mensagens.Textos)
            Assert.False(tela.IsDisposed)
        End Using
        ' A refused Concluir writes no settings file.
        Assert.False(File.Exists(pasta & "configuracoes1.txt"))
    End Sub

    <Fact>
    Public Sub EnviarParaOPenDriveGravaAsConfiguracoesDoRelogio()
        Dim pasta As String = PrepararSessao(1)
        Dim penDrive As String = pasta & "pen"

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            tela.txtIP.Text = "127.0.0.1"
            tela.cboAVANCO.SelectedIndex = 2
            tela.chkSALVAR_USB.Checked = True

            ' With Salvar USB checked, Enviar shows the drive panel instead of sending.
            Chamar(tela, "btnENVIAR_Click")
            Assert.True(tela.pnlSELECIONAR_DRIVE.Visible)

            ' penDrive is offered as a choice before its folder exists.
            OferecerDrive(tela.cboDRIVE, penDrive)
            ' Before the drive is there the save fails, and the button is back for another try.
            Chamar(tela, "btnDRIVE_OK_Click")
            Assert.True(tela.btnDRIVE_OK.Enabled)
            Directory.CreateDirectory(penDrive)
            Chamar(tela, "btnDRIVE_OK_Click")

            ' First the failure, then the success, in click order.
            Assert.Equal({"Houve um erro ao salvar o arquivo de configurações", "Arquivo de configurações salvo com sucesso"}, mensagens.Textos)
        End Using
        ' Without summer time the clock gets 1 Jan 2000 for both dates; then advance and cut.
        Assert.Equal({"01/01/2000", "01/01/2000", "2", "0"}, File.ReadAllLines(Path.Combine(penDrive, "config.txt")).Take(4))
        ' The 17th line of the equipment's settings records the pen-drive choice as True.
        Assert.Equal("True", File.ReadAllLines(pasta & "configuracoes1.txt")(16))
    End Sub

    <Fact>
    Public Sub TelaDeEnvioAbreComAsConfiguracoesDoEquipamento()
        Dim pasta As String = PrepararSessao(1)
        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            ' Position 1 is MiniPrint, id 6.
            tela.cboMODELO.SelectedIndex = 1
            tela.txtIP.Text = "127.0.0.1"
            tela.txtCPF.Text = "11144477735"
            Chamar(tela, "btnCONCLUIR_Click")
        End Using

        Using tela As New frmENVIAR()
            tela.Show()
            ' The sending screen fills these fields from what Concluir saved for equipment 1; with
            ' Salvar USB left unchecked, SalvarArquivoUsb is False.
            Assert.Equal("127.0.0.1", Campo(tela, "IP"))
            Assert.Equal(6, CInt(Campo(tela, "Modelo")))
            Assert.Equal("11144477735", Campo(tela, "m_cpf"))
            Assert.False(CBool(Campo(tela, "SalvarArquivoUsb")))
            ' envio_ok.txt exists once the sending screen has opened.
            Assert.True(File.Exists(pasta & "envio_ok.txt"))
        End Using
    End Sub

    ''' <summary>
    ''' What the sending screen runs before it ends the program for an equipment with no settings.
    ''' </summary>
    <Fact>
    Public Sub SemConfiguracoesOEquipamentoNaoTemIpEOAvisoAparece()
        Dim pasta As String = PrepararSessao(2)
        Dim geral As New Geral(2, pasta)
        Dim ip As String = Nothing

        Using mensagens As New Mensagens()
            ' Equipment 2 has no settings file in the session folder, so ObterIp returns False.
            Assert.False(geral.ObterIp(ip))
            geral.Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
            Assert.Equal({"Arquivo de configurações não encontrado"}, mensagens.Textos)
        End Using
    End Sub

    ''' <summary>
    ''' The error log that the start writes before it ends on wrong arguments; in silent mode the
    ''' messages go there too.
    ''' </summary>
    <Fact>
    Public Sub ErroEMensagemSilenciosaVaoParaOLog()
        Dim pasta As String = PrepararSessao(1)
        Dim erro As Exception = Nothing
        Try
            ' Indexing an empty list throws ArgumentOutOfRangeException, whose stack trace names
            ' this test method.
            Dim argumento As String = New List(Of String)().Item(0)
        Catch ex As ArgumentOutOfRangeException
            erro = ex
            ' The error is logged before Silence is turned on.
            Utils.GravarErro(ex, pasta)
        End Try
        Utils.Silence = True

        Using mensagens As New Mensagens()
            ' With Silence on, the message goes to the log and is not shown.
            Call New Geral(1, pasta).Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
            Assert.Empty(mensagens.Textos)
        End Using

        Dim log As String = File.ReadAllText(pasta & "erros.txt")
        ' Each log entry starts with "dd/MM/yyyy HH:mm:ss - " and then its text; the error message
        ' is escaped because it may hold regex characters.
        Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d - " & Text.RegularExpressions.Regex.Escape(erro.Message), log)
        Assert.Contains(NameOf(ErroEMensagemSilenciosaVaoParaOLog), log)
        Assert.Contains(" - Arquivo de configurações não encontrado", log)
    End Sub

    <Fact>
    Public Sub CampoCheioPassaAoProximo()
        PrepararSessao(1)
        Using tela As New frmCONFIG()
            tela.Show()
            tela.txtPORTA.Focus()
            ' Four characters keep the focus in the port box.
            tela.txtPORTA.Text = "3000"
            Assert.True(tela.txtPORTA.Focused)

            ' The fifth character fills the box, and the focus moves on.
            tela.txtPORTA.Text = "30001"
            Assert.False(tela.txtPORTA.Focused)
        End Using
    End Sub

    <Fact>
    Public Sub TextosDosArquivosDeFuncionarios()
        ' SomenteNumeros keeps only the digits; TirarAcentos replaces accented letters with plain
        ' ones; EhZero is true for all-zero text and for empty text.
        Assert.Equal("11144477735", Utils.SomenteNumeros("111.444.777-35"))
        Assert.Equal("Joao da Conceicao", Utils.TirarAcentos("João da Conceição"))
        Assert.True(Utils.EhZero("0000"))
        Assert.True(Utils.EhZero(""))
        Assert.False(Utils.EhZero("0100"))
    End Sub

End Class
