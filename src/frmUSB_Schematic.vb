''' <summary>
''' The window the main form's schematic link opens, showing picSchematic's image.
''' </summary>
Public Class frmUSB_Schematic

End Class
