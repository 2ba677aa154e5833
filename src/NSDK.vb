Imports System.IO
Imports NBioBSPCOMLib

''' <summary>
''' Manejo del lector de huellas sobre el SDK NBioBSPCOMLib: captura, alta de plantillas bajo un
''' codigo de usuario, identificacion y la base de datos de huellas en un archivo.
''' </summary>
Module NSDK

    Private objNBioBSP As NBioBSP
    Private objDevice As IDevice
    Private objExtraction As IExtraction
    Private objMatching As IMatching

    ''' <summary>Plantillas dadas de alta: codigo de usuario y plantilla en texto.</summary>
    Private huellas As New List(Of KeyValuePair(Of String, String))

    Private Const ID_DISPOSITIVO As Integer = 255

    Public Sub NSDK_Ini()
        objNBioBSP = New NBioBSPClass
        objDevice = objNBioBSP.Device
        objExtraction = objNBioBSP.Extraction
        objMatching = objNBioBSP.Matching
        objDevice.Enumerate()
        objDevice.Open(ID_DISPOSITIVO)
    End Sub

    Public Sub NSDK_Fin()
        If objDevice Is Nothing Then Exit Sub
        objDevice.Close(objDevice.OpenedDeviceID)
        objDevice = Nothing
    End Sub

    ''' <summary>Captura un dedo y devuelve su plantilla en texto; "" si no hay dedo.</summary>
    Public Function NSDK_GetHuella() As String
        If objExtraction Is Nothing Then Return ""
        objExtraction.Capture()
        If objExtraction.ErrorCode <> 0 Then Return ""
        Return objExtraction.TextEncodeFIR
    End Function

    ''' <summary>Da de alta la plantilla bajo el codigo de usuario. Devuelve 0 si se guardo.</summary>
    Public Function NSDK_AddUser(ByVal szFIR As String, ByVal sUserID As String) As Integer
        If szFIR = "" Or sUserID = "" Then Return 1
        huellas.Add(New KeyValuePair(Of String, String)(sUserID, szFIR))
        Return 0
    End Function

    ''' <summary>Codigo del usuario cuya plantilla coincide con la dada; "" si no coincide ninguna.</summary>
    Public Function NSDK_IdentifyUser(ByVal szFIR As String, ByVal nivel As Integer) As String
        If szFIR = "" Or objMatching Is Nothing Then Return ""
        For Each h As KeyValuePair(Of String, String) In huellas
            objMatching.VerifyMatch(szFIR, h.Value)
            If objMatching.ErrorCode = 0 And objMatching.MatchingResult = 1 Then Return h.Key
        Next
        Return ""
    End Function

    Public Function NSDK_GetNumDB() As Integer
        Return huellas.Count
    End Function

    ''' <summary>Graba las plantillas en el archivo, una por linea. Devuelve 0 si se grabo.</summary>
    Public Function NSDK_SaveDB(ByVal ruta As String) As Integer
        Try
            Dim lineas As New List(Of String)
            For Each h As KeyValuePair(Of String, String) In huellas
                lineas.Add(h.Key & vbTab & h.Value)
            Next
            File.WriteAllLines(ruta, lineas.ToArray())
            Return 0
        Catch
            Return 1
        End Try
    End Function

    ''' <summary>Carga las plantillas del archivo en lugar de las que habia. Devuelve 0 si se cargo.</summary>
    Public Function NSDK_LoadDB(ByVal ruta As String) As Integer
        If Not File.Exists(ruta) Then Return 1
        huellas.Clear()
        For Each linea As String In File.ReadAllLines(ruta)
            Dim partes As String() = linea.Split(vbTab)
            If partes.Length = 2 Then huellas.Add(New KeyValuePair(Of String, String)(partes(0), partes(1)))
        Next
        Return 0
    End Function

End Module
