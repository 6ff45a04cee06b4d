''' <summary>
''' Holds settings shared across the program and centers a control in its parent with integer
''' division; e.g. a 400-wide parent and a 100-wide control give x = 150.
''' </summary>
Module Sessao
    Public Property CaminhoAplicacao As String
    Public Property ReportarEventosOnline As Boolean
    Public Property NumeroEquipamento As Integer

    Public Sub CentralizaObjeto(ByVal controle As Control, ByVal pai As Control)

        Dim AlturaObjetoPai As Integer = pai.Height

        ' Only a parent whose direct base type is Form loses 34 from its height before centering.
        If pai.GetType.BaseType Is GetType(Form) Then AlturaObjetoPai -= 34

        Try

            With controle

                .Location = New Point((pai.Width \ 2) - (.Width \ 2),
                                   (AlturaObjetoPai \ 2) - (.Height \ 2))
            End With

        Catch ex As Exception
            'Se vier alguma exceção, o objeto não pode ser centralizado.
        End Try
    End Sub

End Module
