Imports System.IO
Imports System.Text
Imports Galnelia.DBA
Imports Galnelia.WatchComm

''' <summary>
''' The database jobs: the biometrics screen's system grid and Apagar, FuncionariosDigitais.SalvaDigital,
''' and the sending screen's pen-drive export, against the PostgreSQL database of App.config; the
''' integration calls are read from the COM stand-in's file.
''' </summary>
Public Class BancoDeDadosTests
    Implements IDisposable

    ''' <summary>
    ''' Used as a plain string prefix of file names, as in m_pasta &amp; "configuracoes1.txt", with
    ''' no Path.Combine between them.
    ''' </summary>
    Private ReadOnly m_pasta As String = PrepararSessao(1)
    ''' <summary>
    ''' One connection per test instance, shared by the helpers, the assertions and the Dispose
    ''' cleanup.
    ''' </summary>
    Private ReadOnly m_conexao As IDBConnection = New BancoDeDados().RetornarConexao()
    ''' <summary>
    ''' Ids of every employee NovoFuncionario inserts, so Dispose can delete them together with
    ''' their templates.
    ''' </summary>
    Private ReadOnly m_funcionarios As New List(Of Integer)
    Private ReadOnly m_arquivoIntegracao As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ponto4dll_chamadas.txt")
    ''' <summary>
    ''' Field initializers run in declaration order, so m_arquivoIntegracao is already set here.
    ''' Lines already in the file are counted once so that ChamadasIntegracao can skip them. A
    ''' missing file counts as 0.
    ''' </summary>
    Private ReadOnly m_chamadasAntes As Integer = If(File.Exists(m_arquivoIntegracao), File.ReadAllLines(m_arquivoIntegracao).Length, 0)

    ''' <summary>Equipment 1's settings file with the IP, the model list position and the biometric type.</summary>
    Private Sub Configurar(tipoBiometria As Utils.TipoBiometria, Optional modelo As Integer = 0)
        ' The array's upper bound is the TipoBiometria line position, so the Ip and Modelo
        ' positions must not be above it. Every line not assigned stays Nothing and is written as
        ' an empty line.
        Dim linhas(Utils.LinhaArquivoConfiguracao.TipoBiometria) As String
        linhas(Utils.LinhaArquivoConfiguracao.Ip) = "127.0.0.1"
        linhas(Utils.LinhaArquivoConfiguracao.Modelo) = modelo.ToString()
        linhas(Utils.LinhaArquivoConfiguracao.TipoBiometria) = CInt(tipoBiometria).ToString()
        ' Written in the machine's ANSI code page, the same encoding CarregaConfigs reads with.
        File.WriteAllLines(m_pasta & "configuracoes1.txt", linhas, Encoding.Default)
    End Sub

    ''' <summary>Adds an employee with a template for each code (its text is the code's prefix) and returns the id.</summary>
    Private Function NovoFuncionario(nome As String, pis As String, invisivel As Boolean, ParamArray codigos() As String) As Integer
        ' The insert with returning yields one row, whose id column is the new key. Parameters
        ' keep names with an apostrophe intact.
        Dim id As Integer = CInt(m_conexao.RetornaTabela("insert into funcionarios (nome, n_pis, invisivel) values (@nome, @pis, @invisivel) returning id",
                                                         New Dictionary(Of String, Object) From {{"nome", nome}, {"pis", pis}, {"invisivel", invisivel}}).Rows(0)("id"))
        m_funcionarios.Add(id)
        For Each codigo As String In codigos
            m_conexao.Inicia_Insert("funcionarios_digitais")
            m_conexao.Insere_Campo("funcionario_id", id, TiposCampos.INT)
            ' The stored bytes are "T" plus the code's first two characters, so code SG32000000001
            ' stores TSG. This lets assertions tell which prefix's template survived.
            m_conexao.Insere_Campo("template", Encoding.ASCII.GetBytes("T" & codigo.Substring(0, 2)), TiposCampos.IMAGE)
            m_conexao.Insere_Campo("template_codigo", codigo, TiposCampos.STRING)
            m_conexao.Atualiza()
        Next
        Return id
    End Function

    ''' <summary>The employee's templates as "code text", by code.</summary>
    Private Function Digitais(id As Integer) As String()
        ' Sorting by template_codigo makes the array order predictable, so SG codes come before SP
        ' codes. The bytes are decoded back to ASCII text for comparison.
        Return m_conexao.RetornaTabela("select template_codigo, template from funcionarios_digitais where funcionario_id = @id order by template_codigo",
                                       New Dictionary(Of String, Object) From {{"id", id}}).Rows.Cast(Of DataRow)().
            Select(Function(l) l("template_codigo").ToString() & " " & Encoding.ASCII.GetString(CType(l("template"), Byte()))).ToArray()
    End Function

    ''' <summary>The integration calls the COM stand-in recorded since the test began, without their time.</summary>
    Private Function ChamadasIntegracao() As String()
        ' Every recorded line must have at least 20 characters, or Substring throws. Lines not
        ' starting with clsINTEGRACAO_BIOMETRIAS are ignored.
        Return File.ReadAllLines(m_arquivoIntegracao).Skip(m_chamadasAntes).Select(Function(l) l.Substring(20)).
            Where(Function(l) l.StartsWith("clsINTEGRACAO_BIOMETRIAS")).ToArray()
    End Function

    ''' <summary>
    ''' xUnit disposes each test instance after its test, so cleanup runs after every test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each id As Integer In m_funcionarios
            ' For each employee the templates table is cleared first, then the employee row.
            For Each tabela In {"funcionarios_digitais", "funcionarios"}
                m_conexao.Inicia_Delete(tabela)
                ' The key column differs by table: id in funcionarios, funcionario_id in
                ' funcionarios_digitais.
                m_conexao.Insere_Where(If(tabela = "funcionarios", "id", "funcionario_id"), id, TiposCampos.INT)
                m_conexao.Atualiza()
            Next
        Next
        ' Every test PIS starts with 3200, so the like pattern 3200% removes the last-send rows
        ' the tests add, including the apostrophe PIS.
        m_conexao.Inicia_Delete("ultimo_envio_rep")
        m_conexao.Insere_Where("funcionario_pis", "3200%", TiposCampos.STRING, "like")
        m_conexao.Atualiza()
    End Sub

    ''' <summary>
    ''' Each case writes the settings with one biometric type. The grid must then list only that
    ''' type's templates for the visible employees, ordered by name.
    ''' </summary>
    <Theory>
    <InlineData(Utils.TipoBiometria.BiometriaSagem, "SG")>
    <InlineData(Utils.TipoBiometria.BiometriaSuprema, "SP")>
    <InlineData(Utils.TipoBiometria.BiometriaMid, "MD")>
    Public Sub GradeDoSistemaListaAsDigitaisDoTipoDosFuncionariosVisiveisPorNome(tipo As Utils.TipoBiometria, prefixo As String)
        Configurar(tipo)
        NovoFuncionario("ZULMIRA REIS", "32000000001", False, "SG32000000001", "SP32000000001", "MD32000000001")
        NovoFuncionario("ANA D'AVILA", "32000000002", False, "SG32000000002", "SP32000000002", "MD32000000002")
        NovoFuncionario("CARLA OCULTA", "32000000003", True, "SG32000000003", "SP32000000003", "MD32000000003")

        Using tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()

            ' Rows are filtered to PIS starting with 3200, so other data in the database does not
            ' affect the comparison.
            Dim linhas = tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow)().
                Where(Function(l) l.Cells("n_pis").Value.ToString().StartsWith("3200")).
                Select(Function(l) l.Cells("nome").Value.ToString() & " " & l.Cells("template_codigo").Value.ToString() & " " & l.Cells("template").Value.ToString())
            ' The hidden employee is absent. The template cell reads back as text such as TSG.
            Assert.Equal({"ANA D'AVILA " & prefixo & "32000000002 T" & prefixo, "ZULMIRA REIS " & prefixo & "32000000001 T" & prefixo}, linhas)
        End Using
    End Sub

    <Fact>
    Public Sub ApagarNoSistemaApagaAsDigitaisDosSelecionadosEAvisaAIntegracao()
        Configurar(Utils.TipoBiometria.BiometriaSagem)
        Dim apagado As Integer = NovoFuncionario("ANA LIMA", "32000000001", False, "SG32000000001", "SP32000000001")
        Dim mantido As Integer = NovoFuncionario("BETO LIMA", "32000000002", False, "SG32000000002")

        ' The message queue answers No and then Yes, so the first Apagar is declined and the
        ' second is confirmed.
        Using mensagens As New Mensagens(MsgBoxResult.No, MsgBoxResult.Yes), tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            For Each linha As DataGridViewRow In tela.dgvDIGITAIS_SISTEMA.Rows
                ' Only the rows of the employee to delete are selected, and every other row is
                ' deselected.
                linha.Selected = CInt(linha.Cells("funcionario_id").Value) = apagado
            Next

            Chamar(tela, "btnAPAGAR_LOCAL_Click")
            ' After the declined prompt, both of the employee's templates are still stored.
            Assert.Equal(2, Digitais(apagado).Length)

            Chamar(tela, "btnAPAGAR_LOCAL_Click")
            Assert.Equal({"Deseja apagar as digitais selecionadas?", "Deseja apagar as digitais selecionadas?"}, mensagens.Textos)
            Assert.DoesNotContain(tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow)(), Function(l) CInt(l.Cells("funcionario_id").Value) = apagado)
        End Using
        ' The SP template is gone as well, although the configured type is Sagem, so Apagar
        ' removes all of the employee's templates.
        Assert.Empty(Digitais(apagado))
        Assert.Equal({"SG32000000002 TSG"}, Digitais(mantido))
        ' Exactly one integration call is recorded, with apagar=True for the deleted employee and
        ' none for the kept one.
        Assert.Equal({"clsINTEGRACAO_BIOMETRIAS.EnviarBiometriasIntegracao funcionario=" & apagado & " apagar=True"}, ChamadasIntegracao())
    End Sub

    <Fact>
    Public Sub SalvaDigitalTrocaADigitalDoMesmoPrefixoEAvisaAIntegracao()
        Dim trocado As Integer = NovoFuncionario("ANA LIMA", "32000000001", False, "SG32000000001", "SP32000000001")
        ' A PIS with an apostrophe checks that the quote survives in the lookup and in the saved
        ' template text.
        Dim comAspas As Integer = NovoFuncionario("BETO D'AVILA", "3200000000'2", False)
        Dim lista As New DataTable()
        lista.Columns.Add("Nº PIS/PASEP")
        lista.Columns.Add("template")
        lista.Columns.Add("template_codigo")
        ' This row replaces the SG template, while the SP template must stay untouched.
        lista.Rows.Add("32000000001", "NOVO", "SG32000000001")
        lista.Rows.Add("32000000009", "SEMFUNCIONARIO", "SG32000000009")
        lista.Rows.Add("3200000000'2", "ASPAS'", "SG3200000000'2")

        Dim funcionariosDigitais As New FuncionariosDigitais()
        funcionariosDigitais.SalvaDigital(lista)

        ' The other prefix stays; a PIS of no employee saves and reports nothing.
        Assert.Equal({"SG32000000001 NOVO", "SP32000000001 TSP"}, Digitais(trocado))
        Assert.Equal({"SG3200000000'2 ASPAS'"}, Digitais(comAspas))
        Assert.Empty(m_conexao.RetornaTabela("select 1 from funcionarios_digitais where template_codigo = 'SG32000000009'").Rows)
        ' One call with apagar=False is recorded per saved employee, in the list's order.
        Assert.Equal({"clsINTEGRACAO_BIOMETRIAS.EnviarBiometriasIntegracao funcionario=" & trocado & " apagar=False",
                      "clsINTEGRACAO_BIOMETRIAS.EnviarBiometriasIntegracao funcionario=" & comAspas & " apagar=False"}, ChamadasIntegracao())
    End Sub

    <Fact>
    Public Sub ArquivoDoPenDriveTomaOIdentificadorZeroDoUltimoEnvio()
        Configurar(Utils.TipoBiometria.BiometriaSagem)
        ' This last-send row gives identifier 777 to the apostrophe PIS.
        m_conexao.Inicia_Insert("ultimo_envio_rep")
        m_conexao.Insere_Campo("funcionario_pis", "3200000000'1", TiposCampos.STRING)
        m_conexao.Insere_Campo("n_identificador", "777", TiposCampos.STRING)
        m_conexao.Atualiza()
        ' The lines are fixed width: 24 characters of identifier, 50 of name, 21 of PIS, then one
        ' flag letter.
        File.WriteAllLines(m_pasta & "fun_sai.txt", {"0".PadRight(24) & "ANA D'AVILA".PadRight(50) & "3200000000'1".PadRight(21) & "N",
                                                     "0".PadRight(24) & "BETO SEM ENVIO".PadRight(50) & "32000000002".PadRight(21) & "N",
                                                     "55".PadRight(24) & "CARLA LIMA".PadRight(50) & "32000000003".PadRight(21) & "E"}, Encoding.Default)
        ' The trailing separator lets the saver and the assertion build file paths as drive &
        ' "credenc.txt".
        Dim drive As String = Directory.CreateDirectory(m_pasta & "drive").FullName & Path.DirectorySeparatorChar

        Using tela As New frmENVIAR()
            tela.Show()
            Chamar(tela, "SalvarDadosFuncionarioArquivoTxt", drive)
        End Using

        ' The first line has identifier 0, so 777 is taken from ultimo_envio_rep and padded to 20
        ' digits. The employee with 0 and no last-send row is absent, and 55 is kept. The first
        ' two file lines are not compared.
        Assert.Equal({"4" & "777".PadLeft(20, "0"c) & "3200000000'1".PadLeft(12, "0"c) & "0", "5" & "55".PadLeft(20, "0"c) & "32000000003".PadLeft(12, "0"c) & "0"},
                     File.ReadAllLines(drive & "credenc.txt", Encoding.Default).Skip(2))

        ' A short line: Salvar reports the failed save, and its button and the drive panel are back.
        File.AppendAllText(m_pasta & "fun_sai.txt", "9" & vbCrLf, Encoding.Default)
        Using mensagens As New Mensagens(), tela As New frmENVIAR()
            tela.Show()
            OferecerDrive(tela.cboDRIVE, drive.TrimEnd(Path.DirectorySeparatorChar))

            ' The appended line "9" is shorter than the fixed layout, so this save fails.
            Chamar(tela, "btnDRIVE_OK_Click")

            Assert.Equal({"Houve um erro ao salvar o arquivo de funcionários"}, mensagens.Textos)
            ' After the failure the button is enabled again and the sending panel is hidden.
            Assert.True(tela.btnDRIVE_OK.Enabled)
            Assert.False(tela.pnlENVIANDO.Visible)
        End Using
    End Sub

End Class
