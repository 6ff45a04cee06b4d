''' <summary>
''' The combo box that the screens place; it adds nothing to its WinForms counterpart.
''' </summary>
Public Class secCOMBOBOX
    Inherits ComboBox
End Class
