''' <summary>
''' The button that the screens place; it adds nothing to its WinForms counterpart.
''' </summary>
Public Class secBOTAO
    Inherits Button
End Class
