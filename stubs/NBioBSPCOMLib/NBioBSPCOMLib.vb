' STAND-IN (stub): sustituye al SDK del lector de huellas (NBioBSPCOMLib) y a su dispositivo,
' que no se pueden tener en esta maquina. Solo tiene los miembros que llaman Form1 y NSDK.
' El dedo puesto en el sensor es el texto que la persona escribe en el archivo "huella.txt"
' de la carpeta de trabajo: Capture lo lee (y lo retira, como quien levanta el dedo) y da su
' plantilla en texto; sin archivo no hay dedo y la captura falla con un ErrorCode distinto de 0.
' Dos plantillas coinciden solo si vienen del mismo dedo (el mismo texto).
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace NBioBSPCOMLib

    Public Interface IDevice
        Sub Enumerate()
        ReadOnly Property EnumCount As Integer
        Sub Open(ByVal DeviceID As Integer)
        Sub Close(ByVal DeviceID As Integer)
        ReadOnly Property OpenedDeviceID As Integer
        ReadOnly Property ErrorCode As Integer
        ReadOnly Property CheckFinger As Integer
    End Interface

    Public Interface IExtraction
        Sub Capture()
        ReadOnly Property TextEncodeFIR As String
        ReadOnly Property ErrorCode As Integer
    End Interface

    Public Interface IMatching
        Sub VerifyMatch(ByVal FIR1 As String, ByVal FIR2 As String)
        ReadOnly Property MatchingResult As Integer
        ReadOnly Property ErrorCode As Integer
    End Interface

    Public Interface IFPData
    End Interface

    Public Interface NBioBSP
        ReadOnly Property Device As IDevice
        ReadOnly Property Extraction As IExtraction
        ReadOnly Property Matching As IMatching
        ReadOnly Property FPData As IFPData
    End Interface

    Public Class NBioBSPClass
        Implements NBioBSP

        ''' <summary>Codigos de error del stand-in (0 es correcto).</summary>
        Public Const ERROR_NONE As Integer = 0
        Public Const ERROR_DEVICE_NOT_OPENED As Integer = 1
        Public Const ERROR_NO_FINGER As Integer = 2
        Public Const ERROR_INVALID_FIR As Integer = 3

        ''' <summary>El archivo donde se "pone el dedo".</summary>
        Public Shared ArchivoHuella As String = "huella.txt"

        Private ReadOnly dispositivo As New Dispositivo()
        Private ReadOnly extraccion As Extraccion
        Private ReadOnly comparacion As New Comparacion()
        Private ReadOnly datos As New DatosHuella()

        Public Sub New()
            extraccion = New Extraccion(dispositivo)
        End Sub

        Public ReadOnly Property Device As IDevice Implements NBioBSP.Device
            Get
                Return dispositivo
            End Get
        End Property

        Public ReadOnly Property Extraction As IExtraction Implements NBioBSP.Extraction
            Get
                Return extraccion
            End Get
        End Property

        Public ReadOnly Property Matching As IMatching Implements NBioBSP.Matching
            Get
                Return comparacion
            End Get
        End Property

        Public ReadOnly Property FPData As IFPData Implements NBioBSP.FPData
            Get
                Return datos
            End Get
        End Property

        ''' <summary>Huella (32 bytes) de un texto de dedo.</summary>
        Friend Shared Function Resumen(ByVal dedo As String) As Byte()
            Using sha As SHA256 = SHA256.Create()
                Return sha.ComputeHash(Encoding.UTF8.GetBytes(dedo.Trim()))
            End Using
        End Function
    End Class

    Friend Class Dispositivo
        Implements IDevice

        Private enumerados As Integer
        Private abierto As Integer = 0
        Private codigo As Integer

        Public Sub Enumerate() Implements IDevice.Enumerate
            enumerados = 1
            codigo = NBioBSPClass.ERROR_NONE
        End Sub

        Public ReadOnly Property EnumCount As Integer Implements IDevice.EnumCount
            Get
                Return enumerados
            End Get
        End Property

        Public Sub Open(ByVal DeviceID As Integer) Implements IDevice.Open
            abierto = DeviceID
            codigo = NBioBSPClass.ERROR_NONE
        End Sub

        Public Sub Close(ByVal DeviceID As Integer) Implements IDevice.Close
            If abierto <> 0 And DeviceID = abierto Then
                abierto = 0
                codigo = NBioBSPClass.ERROR_NONE
            Else
                codigo = NBioBSPClass.ERROR_DEVICE_NOT_OPENED
            End If
        End Sub

        Public ReadOnly Property OpenedDeviceID As Integer Implements IDevice.OpenedDeviceID
            Get
                Return abierto
            End Get
        End Property

        Public ReadOnly Property ErrorCode As Integer Implements IDevice.ErrorCode
            Get
                Return codigo
            End Get
        End Property

        ''' <summary>1 con un dedo en el sensor, 0 sin el.</summary>
        Public ReadOnly Property CheckFinger As Integer Implements IDevice.CheckFinger
            Get
                Threading.Thread.Sleep(20)
                If abierto <> 0 AndAlso File.Exists(NBioBSPClass.ArchivoHuella) Then Return 1
                Return 0
            End Get
        End Property
    End Class

    Friend Class Extraccion
        Implements IExtraction

        Private ReadOnly dispositivo As Dispositivo
        Private plantilla As String = ""
        Private codigo As Integer

        Public Sub New(ByVal disp As Dispositivo)
            dispositivo = disp
        End Sub

        ''' <summary>Toma el dedo del sensor y deja su plantilla en TextEncodeFIR.</summary>
        Public Sub Capture() Implements IExtraction.Capture
            plantilla = ""
            If dispositivo.OpenedDeviceID = 0 Then
                codigo = NBioBSPClass.ERROR_DEVICE_NOT_OPENED
                Exit Sub
            End If
            Dim dedo As String = ""
            If File.Exists(NBioBSPClass.ArchivoHuella) Then
                dedo = File.ReadAllText(NBioBSPClass.ArchivoHuella)
                File.Delete(NBioBSPClass.ArchivoHuella)
            End If
            If dedo.Trim() = "" Then
                codigo = NBioBSPClass.ERROR_NO_FINGER
                Exit Sub
            End If
            ' Cada captura lleva bytes propios, como dos lecturas reales del mismo dedo.
            Dim aleatorio(7) As Byte
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(aleatorio)
            End Using
            Dim resumen As Byte() = NBioBSPClass.Resumen(dedo)
            Dim todo(resumen.Length + aleatorio.Length - 1) As Byte
            resumen.CopyTo(todo, 0)
            aleatorio.CopyTo(todo, resumen.Length)
            plantilla = Convert.ToBase64String(todo)
            codigo = NBioBSPClass.ERROR_NONE
        End Sub

        Public ReadOnly Property TextEncodeFIR As String Implements IExtraction.TextEncodeFIR
            Get
                Return plantilla
            End Get
        End Property

        Public ReadOnly Property ErrorCode As Integer Implements IExtraction.ErrorCode
            Get
                Return codigo
            End Get
        End Property
    End Class

    Friend Class Comparacion
        Implements IMatching

        Private resultado As Integer
        Private codigo As Integer

        ''' <summary>MatchingResult queda en 1 si las dos plantillas son del mismo dedo.</summary>
        Public Sub VerifyMatch(ByVal FIR1 As String, ByVal FIR2 As String) Implements IMatching.VerifyMatch
            resultado = 0
            Dim a, b As Byte()
            Try
                a = Convert.FromBase64String(FIR1)
                b = Convert.FromBase64String(FIR2)
            Catch
                codigo = NBioBSPClass.ERROR_INVALID_FIR
                Exit Sub
            End Try
            codigo = NBioBSPClass.ERROR_NONE
            If a.Length < 32 Or b.Length < 32 Then
                codigo = NBioBSPClass.ERROR_INVALID_FIR
                Exit Sub
            End If
            For i As Integer = 0 To 31
                If a(i) <> b(i) Then Exit Sub
            Next
            resultado = 1
        End Sub

        Public ReadOnly Property MatchingResult As Integer Implements IMatching.MatchingResult
            Get
                Return resultado
            End Get
        End Property

        Public ReadOnly Property ErrorCode As Integer Implements IMatching.ErrorCode
            Get
                Return codigo
            End Get
        End Property
    End Class

    Friend Class DatosHuella
        Implements IFPData
    End Class

End Namespace
