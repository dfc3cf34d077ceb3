Option Strict On
Imports System.Net.Mime.MediaTypeNames
Imports System.Net.Mail
Imports Keyoti.RapidSpell
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ToolStrip is Private while the other fields are Friend, so other classes in the assembly
    ''' cannot reach it directly.
    ''' </summary>
    Private WithEvents ToolStrip As System.Windows.Forms.ToolStrip

End Class
