' Chooses the main form at startup from the command line. It first checks that the equipment
' communication component can be created, then fixes the application folder path and refreshes an
' interop library copied from the parent folder. Arguments fill the shared Utils and Sessao
' settings before the form is picked. Any failure while parsing logs the error and ends the
' program, as does a system type with no matching form.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices
Imports Galnelia.WatchComm

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As StartupEventArgs) Handles Me.Startup
            Dim formInicial As Form = Nothing

            Try
                ' Creating this object only checks that the component loads; a COMException stops
                ' the program before any argument is read.
                Dim comunicacao As New org.cesar.dmplight.watchComm.api.TCPComm()
            Catch ex As COMException
                MsgBox("Falha na inicialização do aplicativo. Reinstale o pacote de comunicação do equipamento.", MsgBoxStyle.Critical)
                End
            End Try

            Try
                Sessao.CaminhoAplicacao = My.Application.Info.DirectoryPath
                ' Later paths are joined by plain concatenation, so the folder path must end in a
                ' backslash.
                If Not Sessao.CaminhoAplicacao.EndsWith("\") Then
                    Sessao.CaminhoAplicacao &= "\"
                End If

                If IO.File.Exists(Sessao.CaminhoAplicacao & "..\Interop.Ponto4DLL.dll") Then
                    ' The copy overwrites any existing file in the application folder.
                    IO.File.Copy(Sessao.CaminhoAplicacao & "..\Interop.Ponto4DLL.dll", Sessao.CaminhoAplicacao & "Interop.Ponto4DLL.dll", True)
                End If

                ' Switches follow the screen's type, or the bob= list itself.
                Dim primeiraChave As Integer = 2
                ' With no arguments this index throws, and the Catch below reports "Parâmetros
                ' incorretos". For "bob=3,7 /coleta", the list becomes 3 and 7 and the type
                ' becomes "bob". Switch reading then starts at index 1, so AgendColeta is set.
                If My.Application.CommandLineArgs(0).ToLower().StartsWith("bob") Then
                    Utils.TipoSistema = My.Application.CommandLineArgs(0)

                    For Each equipamento As String In Utils.TipoSistema.Substring(Utils.TipoSistema.IndexOf("="c) + 1).Split(New Char() {","c})
                        ' A non-numeric entry makes CInt throw, which also lands in the Catch.
                        Utils.ListaEquipamentosBobina.Add(CInt(equipamento))
                    Next

                    Utils.TipoSistema = "bob"
                    primeiraChave = 1
                Else
                    ' If the number does not parse, NumeroEquipamento becomes zero and startup
                    ' goes on.
                    Integer.TryParse(My.Application.CommandLineArgs(0), Sessao.NumeroEquipamento)
                    Utils.TipoSistema = My.Application.CommandLineArgs(1)
                End If

                If My.Application.CommandLineArgs.Count > primeiraChave Then
                    For i As Integer = primeiraChave To My.Application.CommandLineArgs.Count - 1
                        Select Case My.Application.CommandLineArgs(i).ToLower()
                            Case "/datahora"
                                Utils.AgendDataHora = True
                            Case "/lista"
                                Utils.AgendLista = True
                            Case "/horarios"
                                Utils.AgendHorarios = True
                            Case "/sirene"
                                Utils.AgendSirene = True
                            Case "/coleta"
                                Utils.AgendColeta = True
                            Case "/madis"
                                Utils.UsaMADIS = True
                            Case "/online"
                                Sessao.ReportarEventosOnline = True
                        End Select
                    Next
                End If

                ' Any scheduling switch turns on Silence. The /madis and /online switches do not.
                If Utils.AgendDataHora OrElse Utils.AgendLista OrElse Utils.AgendHorarios OrElse Utils.AgendSirene OrElse Utils.AgendColeta Then
                    Utils.Silence = True
                End If

                Select Case Utils.TipoSistema.ToUpper()
                    Case "CONFIG"
                        formInicial = My.Forms.frmCONFIG
                    Case "ENV"
                        formInicial = My.Forms.frmENVIAR
                    Case "REC"
                        formInicial = My.Forms.frmRECEBER
                    Case "BOB"
                        formInicial = My.Forms.frmBOBINA
                    Case "MANDIG"
                        formInicial = My.Forms.frmMANUTENCAO_BIOMETRIA
                End Select
            Catch ex As Exception
                MsgBox("Parâmetros incorretos", MsgBoxStyle.Critical)
                Utils.GravarErro(ex, Sessao.CaminhoAplicacao)
                End
            End Try

            ' An unrecognised type ends the program without showing a message.
            If formInicial Is Nothing Then
                End
            Else
                My.Application.MainForm = formInicial
            End If
        End Sub

    End Class

End Namespace
