' Formats the time elapsed between two dates as an hours:minutes:seconds string.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Security.Cryptography

Imports System.Management

Imports System.Data.OleDb

Imports System.Web.HttpUtility


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Function sTiempo(ByVal dInicio As Date, ByVal dFin As Date) As String

        ' Integer division binds tighter than Mod, so hours wrap at 24. Str adds a leading space
        ' and no zero padding, so 3725 seconds gives " 1: 2: 5".
        Dim sHoras As String = Str(DateDiff("s", dInicio, dFin) \ 3600 Mod 24) & ":"
        Dim sMinutos As String = Str(DateDiff("s", dInicio, dFin) \ 60 Mod 60) & ":"
        Dim sSegundos As String = Str(DateDiff("s", dInicio, dFin) Mod 60)

        Return sHoras & sMinutos & sSegundos

    End Function
    

End Class
