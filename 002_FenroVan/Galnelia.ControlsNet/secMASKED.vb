''' <summary>
''' The masked text box that the screens place; it adds nothing to its WinForms counterpart.
''' </summary>
Public Class secMASKED
    Inherits MaskedTextBox
End Class
