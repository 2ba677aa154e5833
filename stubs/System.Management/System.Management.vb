' STAND-IN (stub): sustituye a WMI (System.Management), que Mono no implementa
' (NotImplementedException). Solo tiene los miembros que llama Form1 y solo responde a
' "SELECT * FROM Win32_DiskDrive", con los discos de esta maquina leidos de /sys/block:
' Model (el modelo, "" si el disco no lo da) e InterfaceType.
Imports System.Collections
Imports System.Collections.Generic
Imports System.IO

Namespace System.Management

    Public Class ObjectQuery
        Private ReadOnly texto As String

        Public Sub New(ByVal queryString As String)
            texto = queryString
        End Sub

        Public ReadOnly Property QueryString As String
            Get
                Return texto
            End Get
        End Property
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly consulta As ObjectQuery

        Public Sub New(ByVal queryString As String)
            Me.New(New ObjectQuery(queryString))
        End Sub

        Public Sub New(ByVal query As ObjectQuery)
            consulta = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim q As String = String.Join(" ", consulta.QueryString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
            ' Real WMI runs any WQL query, but this stub throws NotSupportedException for
            ' everything except this one select, ignoring case and repeated spaces.
            If Not String.Equals(q, "SELECT * FROM Win32_DiskDrive", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Consulta WMI no disponible: " & consulta.QueryString)
            End If
            Dim discos As New List(Of ManagementObject)
            Dim raiz As String = "/sys/block"
            If Directory.Exists(raiz) Then
                Dim nombres As String() = Directory.GetDirectories(raiz)
                Array.Sort(nombres)
                For Each carpeta As String In nombres
                    Dim dispositivo As String = Path.Combine(carpeta, "device")
                    If Not Directory.Exists(dispositivo) Then Continue For
                    Dim modelo As String = ""
                    Dim archivoModelo As String = Path.Combine(dispositivo, "model")
                    If File.Exists(archivoModelo) Then modelo = File.ReadAllText(archivoModelo).Trim()
                    Dim propiedades As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    propiedades("Model") = modelo
                    propiedades("InterfaceType") = TipoInterfaz(dispositivo)
                    discos.Add(New ManagementObject(propiedades))
                Next
            End If
            Return New ManagementObjectCollection(discos)
        End Function

        ''' <summary>Los discos "hd" son IDE; los demas (sd, vd, nvme) se dan como SCSI, como en Windows.</summary>
        Private Shared Function TipoInterfaz(ByVal dispositivo As String) As String
            If Path.GetFileName(Path.GetDirectoryName(dispositivo)).StartsWith("hd") Then Return "IDE"
            Return "SCSI"
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly objetos As List(Of ManagementObject)

        Friend Sub New(ByVal lista As List(Of ManagementObject))
            objetos = lista
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return objetos.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return objetos.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly propiedades As Dictionary(Of String, Object)

        Friend Sub New(ByVal valores As Dictionary(Of String, Object))
            propiedades = valores
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' An unknown property name throws KeyNotFoundException here, whereas the real
                ' ManagementBaseObject indexer throws ManagementException.
                Return propiedades(propertyName)
            End Get
        End Property
    End Class

End Namespace
