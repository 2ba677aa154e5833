''' <summary>
''' Datos de un disco duro leidos por WMI (Win32_DiskDrive): tipo de interfaz y modelo.
''' </summary>
Public Structure discoduro
    Public Tipo As String
    Public Modelo As String
End Structure
