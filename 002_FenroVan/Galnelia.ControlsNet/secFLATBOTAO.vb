''' <summary>
''' The flat button that the screens place (the designers set its FlatStyle); it adds nothing to its WinForms counterpart.
''' </summary>
Public Class secFLATBOTAO
    Inherits Button
End Class
