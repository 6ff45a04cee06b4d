''' <summary>
''' The text box that the screens place. With AutoTab on, focus moves to the next control once the
''' typed text reaches MaxLength.
''' </summary>
Public Class secTEXT
    Inherits TextBox

    Public Property AutoTab As Boolean

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)

        ' Only typing moves focus: text set from code while the box has no focus stays put.
        If AutoTab AndAlso Focused AndAlso TextLength >= MaxLength AndAlso Parent IsNot Nothing Then
            Parent.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

End Class
