' Declares the SQL_Config form's controls and private working fields, plus a constructor that sets
' the form up and a Dispose override that frees its component container before the base form
' cleans up.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AldeBex.AldeBex_Class
Imports Microsoft.Win32
Imports System.Data.SQLite
Imports AldeBex.AldeBex_Functions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SQL_Config
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handler methods attach to their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents cmdSQLTable1 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txtDatabase_Suffix As TextBox
    Friend WithEvents cmdEndTimeWhereClause As Button
    Friend WithEvents cmdStartTimeWhereClause As Button
    Friend WithEvents lblSourceId As Label
    Friend WithEvents pnlTableType As Panel
    Friend WithEvents pnlCustom As Panel
    Friend WithEvents cmbLogInterval As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtSourceFilter As TextBox
    Friend WithEvents Label23 As Label

    Friend frmtoolBar As ucToolBar
    Private MyDataSet As DataSet
    Private myDataTable As DataTable
    Private strQuery As String
    Private strServerName As String
    Private objWhereClause As uc_WhereClause

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist before any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True, and only if a container
            ' was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this sits in Finally, the base form still disposes even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
