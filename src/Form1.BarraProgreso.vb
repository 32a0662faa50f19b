' Adds one piece to the partial Form1 window class: a single progress bar control field.
Imports System.Threading
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports MySql.Data.MySqlClient
Imports GMap.NET.MapProviders
Imports GMap.NET

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

    ''' <summary>
    ''' WithEvents lets any part of Form1 attach handlers to this control with Handles clauses; the
    ''' field is Nothing until something assigns it.
    ''' </summary>
    Private WithEvents ProgressBarX2 As DevComponents.DotNetBar.Controls.ProgressBarX
End Class
