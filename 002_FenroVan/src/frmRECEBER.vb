''' <summary>
''' Collects time-clock punches and appends them to a text file. When the form is shown, the Geral
''' helper reads the IP and equipment details, and the Comunicacao object is built from them. Both
''' objects are kept in fields that Coletar and the cancel button use later. The timer then starts
''' the collection. The tick handler runs Coletar on a worker thread and ends the application once
''' that thread finishes.
''' </summary>
Public Class frmRECEBER

    ''' <summary>
    ''' Starts disabled and is enabled only after Shown finishes its setup, so collection begins
    ''' once the form is visible.
    ''' </summary>
    Private WithEvents xTIMER As New Timer With {.Interval = 100, .Enabled = False}
    Private Modelo As org.cesar.dmplight.watchComm.api.WatchProtocolType
    Private IP As String
    Private VersaoFirmware As String
    Private m_comunicacao As Galnelia.WatchComm.Comunicacao
    Private m_geral As Galnelia.WatchComm.Geral

    Private Sub frmRECEBER_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        m_geral = New Galnelia.WatchComm.Geral(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao)

        ' ObterIp fills IP through its argument; a failure terminates the whole application.
        If Not m_geral.ObterIp(IP) Then
            m_geral.Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
            End
        End If

        m_comunicacao = New Galnelia.WatchComm.Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, IP)

        Modelo = m_geral.ObterModeloEquipamento()
        VersaoFirmware = m_geral.ObterVersaoFirmware(0)

        xTIMER.Enabled = True

    End Sub

    Private Sub xTIMER_Tick(sender As System.Object, e As System.EventArgs) Handles xTIMER.Tick

        ' Disabled first, so no further tick can start a second collection while DoEvents runs
        ' below.
        xTIMER.Enabled = False

        Dim xTHREAD As New System.Threading.Thread(AddressOf Coletar)
        xTHREAD.Start()

        While xTHREAD.IsAlive
            Threading.Thread.Sleep(50)
            ' Pumping messages keeps btnCANCELAR clickable while the worker collects.
            Application.DoEvents()
        End While

        End

    End Sub

    Private Sub Coletar()

        Dim batidas As New List(Of Galnelia.WatchComm.Comunicacao.Batida)
        Dim retorno As New Galnelia.WatchComm.Comunicacao.RetornoComunicacao

        Try

            If Sessao.ReportarEventosOnline Then

                Galnelia.WatchComm.Utils.CriarCanalComunicacaoOnline()

                retorno = Galnelia.WatchComm.Utils.ServicoOnline.ReceberRegistrosMadisDimep(Sessao.NumeroEquipamento, batidas)

            Else

                retorno = m_comunicacao.ReceberRegistros(batidas)

            End If

            ' The True argument opens the file in append mode, so records from repeated runs
            ' accumulate.
            Using sw As New System.IO.StreamWriter(Sessao.CaminhoAplicacao & "registros.txt", True, System.Text.Encoding.Default)
                For Each batida As Galnelia.WatchComm.Comunicacao.Batida In batidas

                    Dim novaBatida As New System.Text.StringBuilder

                    ' Pads to 10 and drops the first character; "123" becomes "000000123".
                    novaBatida.Append(batida.Nsr.PadLeft(10, "0"c).Substring(1))
                    novaBatida.Append("3")
                    novaBatida.Append(batida.DataHora.ToString("ddMMyyyyHHmm"))
                    ' A line is nine NSR digits, "3", a twelve-digit timestamp and a twelve-digit
                    ' PIS.
                    novaBatida.Append(batida.Pis.PadLeft(12, "0"c))

                    sw.WriteLine(novaBatida.ToString)

                Next
            End Using

        Catch ex As System.ServiceModel.EndpointNotFoundException
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"

        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro na coleta de marcações"
            Galnelia.WatchComm.Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally

            ' The Finally block closes the online channel whether collection succeeded or failed.
            If Sessao.ReportarEventosOnline Then
                Galnelia.WatchComm.Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If

        End Try

        ' An error shows its message and skips the success message.
        If retorno.Erro Then
            m_geral.Mensagem(retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        End If

        m_geral.Mensagem("Recebimento dos dados concluído com sucesso", MsgBoxStyle.Information)

    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click

        Try

            If Sessao.ReportarEventosOnline Then

                Galnelia.WatchComm.Utils.CriarCanalComunicacaoOnline()
                ' Cancels remotely by passing the equipment number as text.
                Galnelia.WatchComm.Utils.ServicoOnline.CancelarComunicacao(Sessao.NumeroEquipamento.ToString())

            Else

                m_comunicacao.CancelarComunicacao()

            End If

        Catch ex As Exception

            Galnelia.WatchComm.Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally

            If Sessao.ReportarEventosOnline Then
                Galnelia.WatchComm.Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
            End If

        End Try

    End Sub

End Class
