Imports System
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports dao
Imports System.Threading
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUpdateTran
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' In VB a shared As clause applies to every name in the list, so all six are String and
    ''' start as Nothing.
    ''' </summary>
    Dim str, filename, query, expquery, ext, ClientID As String
    Dim chnl As String
    Dim i, j, k As Integer
    Dim no, sum As Integer
    Dim col As ColumnHeader
    Dim li As ListViewItem
    ''' <summary>
    ''' Both flags start False until code sets them.
    ''' </summary>
    Dim first, flag As Boolean
    Dim operation As Object
    Dim ChannelBal As String
    Dim SimBal As String
    Dim ans As String
    Dim GetAns() As String
    ''' <summary>Set when UpdToSuccess or UpdToFailed changed a row.</summary>
    Dim Corrected As Boolean
    Dim com, com1 As OleDbCommand
    Dim dr, dr1 As OleDbDataReader

    ''' <summary>
    ''' Colours the rows whose channel balance and SIM balance disagree, as frmDailyStatement does
    ''' for its closing balances. Empty cells are left alone.
    ''' </summary>
    Private Sub Highlight()
        For Each row As ListViewItem In lsvinbox.Items
            ChannelBal = row.SubItems(8).Text
            SimBal = row.SubItems(9).Text
            If IsNumeric(ChannelBal) AndAlso IsNumeric(SimBal) AndAlso CDbl(ChannelBal) <> CDbl(SimBal) Then
                row.BackColor = Color.Firebrick
            End If
        Next
    End Sub

    ''' <summary>
    ''' InitializeComponent has to run before anything else touches a control, because every
    ''' WithEvents field below stays Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose, not from the finalizer. It stays
        ' Nothing when the designer added no components that need a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last so the form disposes its controls and window handle after the
        ' component list is gone.
        MyBase.Dispose(disposing)
    End Sub

End Class
