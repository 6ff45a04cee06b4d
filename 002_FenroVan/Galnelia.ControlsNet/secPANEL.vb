''' <summary>
''' The panel that the screens place; it adds nothing to its WinForms counterpart.
''' </summary>
Public Class secPANEL
    Inherits Panel
End Class
