' Defines the main Windows Forms window as a partial class whose fields hold form-wide state: a
' MySQL connection, NBioBSP COM fingerprint objects, a kernel32 volume-information import, and
' fixed file paths. The constructor only calls InitializeComponent. Dispose releases the
' designer's component container before the base form cleans up.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call (disposing is True), not from
        ' the finalizer. The null check covers a form whose designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own handle and resources are released
        ' after its components.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImpresoraDePartesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EmpresaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrtDialog As PrintDialog
    Friend WithEvents PrintDocument1 As Drawing.Printing.PrintDocument
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents impre As ToolStripStatusLabel
    Friend WithEvents Label14 As Label
    Friend WithEvents PictureBox3 As PictureBox

    ''' <summary>
    ''' This connection is created when the form is constructed but has no connection string yet, so
    ''' one must be set before Open.
    ''' </summary>
    Public dbCon_ext As New MySqlConnection
    Dim id_usuario_licencia As String

    ''' <summary>
    ''' This maps the name GetVolumeSerialNumber onto the kernel32 entry point
    ''' GetVolumeInformationA. Declare marshals String arguments as ANSI, which matches the "A"
    ''' entry point. The sizes are 32-bit, and the serial, length and flags are written through
    ''' ByRef arguments.
    ''' </summary>
    Private Declare Function GetVolumeSerialNumber Lib "kernel32" Alias "GetVolumeInformationA" _
    (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, _
    ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, _
    ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, _
    ByVal lpFileSystemNameBuffer As String, _
    ByVal nFileSystemNameSize As Integer) As Integer

    ''' <summary>
    ''' This is read once, at construction, from the process working directory, which can differ
    ''' from the executable's folder. Later directory changes do not update it.
    ''' </summary>
    Public AppPath As String = System.IO.Directory.GetCurrentDirectory()
    Dim n As Int32

    ' Declaraciones de variables globales
    Private objNBioBSP As NBioBSPCOMLib.NBioBSP
    Private biFIR() As Byte
    Private objDevice As NBioBSPCOMLib.IDevice
    Private objExtraction As NBioBSPCOMLib.IExtraction
    Private objMatching As NBioBSPCOMLib.IMatching
    Private objFPData As NBioBSPCOMLib.IFPData
    Private CancelCapture As Boolean
    Private szTextEncodeFIR As String

    Private bEspAnsDisOBar As Boolean

    Private m_bOpenPort As Boolean
    Private m_bSetUp As Boolean

    Dim tTimeOut As Integer
    Dim tiempo As Integer
    Dim bdnec As String

    Dim tTOutFinMis As Integer

    Public idioma As Integer

    Public inci As Integer

    Dim retraso, anticipo As DateTime

    ''' <summary>
    ''' Unlike dbCon_ext, these three fields are not instantiated, so they stay Nothing until
    ''' assigned.
    ''' </summary>
    Public DBCon, DBCon2, DBCon3 As MySqlConnection
    Dim dato, bd, versiondcpr As String
    Dim versionbd As String
    Dim enproceso2 As Boolean
    Dim usu As String

    Public tipo As String
    Dim tabla As String
    Dim Estado As String

    ''' <summary>
    ''' This is an absolute path on drive C:, so it does not depend on AppPath or the working
    ''' directory.
    ''' </summary>
    Dim FRUTA As String = "c:\infoDCPR\PMR.DP"
    Dim inciden As String
    Dim PASS As String = ""
    Dim sRUTA As String = "c:\infoDCPR\SMR.DP"
    Dim serv As String = ""
    Dim reg As String = ""
    Dim aREG As String = ""
    Dim SREG As String = ""
    Dim tvalor As String
    Dim MREG As String = ""
    Dim regi, regipru As String
    Dim regipru2 As DateTime
    Dim modelo_disco As String
    Dim pprue As Integer = 0

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent runs, so it must come
    ''' first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
