' Defines the designer-managed part of a Windows Forms window holding grid columns, a fuse-memory
' grid with its label, a log tab with a rich text log, menu items, a tab-page list and a
' device-change message code. The constructor builds the controls, and Dispose releases the shared
' components container before the base form cleans up.
Imports System.Runtime.InteropServices
Imports DxpApp
Imports System.IO.Ports


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_BootTools
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tab_Log As TabPage
    Friend WithEvents lblNameFuse As System.Windows.Forms.Label
    Friend WithEvents dgv_FuseMemory As System.Windows.Forms.DataGridView
    Friend WithEvents COL00 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_LogPIC_FW_Update As RichTextBox
    Friend WithEvents smnu_Cyvator As ToolStripMenuItem

    ''' <summary>
    ''' Declared without a size, so it stays Nothing until an array is assigned to it.
    ''' </summary>
    Public smnu_PathFile() As ToolStripMenuItem
    ''' <summary>
    ''' Created empty when the form is constructed, so items can be added without a null check.
    ''' </summary>
    Public ListTabPage As New List(Of TabPage)
    ''' <summary>
    ''' The S suffix makes &amp;H219 a Short literal (537), which widens to Integer without loss.
    ''' </summary>
    Dim WM_DEVICECHANGE As Integer = &H219S  ' -- Device Connect/Disconnect

    ''' <summary>
    ''' InitializeComponent runs first so the designer fields are set up before anything else in the
    ''' form uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components may also be Nothing if no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
'>>--- FINE -----------------------------------------------------------------------------------------------------------
