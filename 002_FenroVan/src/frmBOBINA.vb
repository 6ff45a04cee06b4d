''' <summary>
''' Checks the paper roll status of every equipment in the roll equipment list and writes one
''' "id|message" line per equipment to status_bobina.txt. When shown, the form deletes the old file,
''' runs the check on a worker thread, and pumps UI messages until the thread ends. It then exits
''' the whole application, and closing is refused while the worker is still running. Each equipment
''' is queried through the online service or directly at its configured IP, depending on
''' Sessao.ReportarEventosOnline.
''' </summary>
Public Class frmBOBINA

    Dim thrVERIFICA_STATUS As Threading.Thread

    Private m_comunicacao As Galnelia.WatchComm.Comunicacao
    Private m_geral As Galnelia.WatchComm.Geral

    Private Sub frmBOBINA_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Keeps the form open until the worker has written its lines. The close started by
        ' Application.Exit comes only after the worker ends.
        If (Not thrVERIFICA_STATUS Is Nothing) AndAlso thrVERIFICA_STATUS.IsAlive Then
            e.Cancel = True
        End If

    End Sub

    Private Sub VerificaStatusBobina()

        m_geral = New Galnelia.WatchComm.Geral(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao)
        Dim ipEquipamento As String = String.Empty
        m_geral.ObterCaminhoArquivoConfigs()
        m_geral.ObterModeloEquipamento()

        For Each EquipIDBobina As Integer In Galnelia.WatchComm.Utils.ListaEquipamentosBobina

            ' Each equipment's IP comes from its own settings file.
            m_geral = New Galnelia.WatchComm.Geral(EquipIDBobina, Sessao.CaminhoAplicacao)

            If (Not m_geral.ObterIp(ipEquipamento)) Then
                ' Arquivo INI não foi encontrado por isso não tentar se comunicar, retornar erro
                InformaRespostaStatusBobina(EquipIDBobina, "Arquivo de configurações não encontrado")
            Else
                ' Each equipment gets a Comunicacao with its own IP and port.
                m_comunicacao = New Galnelia.WatchComm.Comunicacao(EquipIDBobina, Sessao.CaminhoAplicacao, ipEquipamento)

                Dim RetornoComm As New Galnelia.WatchComm.Comunicacao.RetornoComunicacao

                Try

                    ' The online channel is opened per equipment and closed in Finally, so a
                    ' failure on one equipment does not leave it open for the next.
                    If (Sessao.ReportarEventosOnline) Then
                        Galnelia.WatchComm.Utils.CriarCanalComunicacaoOnline()
                        RetornoComm = Galnelia.WatchComm.Utils.ServicoOnline.ObterStatusBobinaMadisDimep(EquipIDBobina)
                    Else
                        RetornoComm = m_comunicacao.ObterStatusBobina()
                    End If

                Catch exInner As ServiceModel.EndpointNotFoundException
                    RetornoComm.Erro = True
                    RetornoComm.MensagemErro = "Não foi possível conectar com o servidor online"
                Catch ex As Exception
                    RetornoComm.Erro = True
                    RetornoComm.MensagemErro = "Houve um erro ao obter status da bobina"
                    Galnelia.WatchComm.Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
                Finally
                    If (Sessao.ReportarEventosOnline) Then Galnelia.WatchComm.Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
                End Try

                ' The line is written whether or not Erro was set. Its text is simply
                ' MensagemErro.
                InformaRespostaStatusBobina(EquipIDBobina, RetornoComm.MensagemErro)
            End If
        Next

    End Sub

    Private Sub InformaRespostaStatusBobina(ByVal Equipamento As Integer, ByVal Msg As String)
        ' Opened in append mode so lines accumulate, for example "3|Houve um erro ao obter status
        ' da bobina". The Shown handler deletes the file first, so each run starts empty.
        Using mStreamWriter As New IO.StreamWriter(Sessao.CaminhoAplicacao & "status_bobina.txt", True, System.Text.Encoding.Default)
            mStreamWriter.WriteLine("{0}|{1}", Equipamento, Msg)
            mStreamWriter.Close()
        End Using
    End Sub

    Private Sub frmBOBINA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If (IO.File.Exists(Sessao.CaminhoAplicacao & "status_bobina.txt")) Then IO.File.Delete(Sessao.CaminhoAplicacao & "status_bobina.txt")

        thrVERIFICA_STATUS = New Threading.Thread(New Threading.ThreadStart(AddressOf VerificaStatusBobina))
        thrVERIFICA_STATUS.Start()

        ' Sleeping 50 ms between DoEvents calls keeps the UI responsive without spinning the CPU
        ' while the worker runs.
        While thrVERIFICA_STATUS.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While

        Application.Exit()

    End Sub
End Class
