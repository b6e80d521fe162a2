Imports ADODB
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports QRCoder


Partial Public Class Programm_Start
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal; during finalization they may already
        ' have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always called, so the base form frees its own handle and resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

End Class
