' Stand-in for the time-attendance system's COM class Ponto4DLL.clsINTEGRACAO_BIOMETRIAS:
' records each employee whose templates FenroVan reports, with the delete flag.
Public Class clsINTEGRACAO_BIOMETRIAS

    Public Sub EnviarBiometriasIntegracao(ByVal funcionarioId As Integer, ByVal texto As String, ByVal apagar As Boolean)
        RegistrarChamada("clsINTEGRACAO_BIOMETRIAS.EnviarBiometriasIntegracao funcionario=" & funcionarioId & " apagar=" & apagar)
    End Sub

End Class
