' Stand-in for the time-attendance system's COM class Ponto4DLL.clsP4_PRINCIPAL: records the
' folder it is started on.
Public Class clsP4_PRINCIPAL

    Public Property CaminhoAplicacao As String

    Public Sub Inicializar()
        RegistrarChamada("clsP4_PRINCIPAL.Inicializar CaminhoAplicacao=" & CaminhoAplicacao)
    End Sub

End Class
