' Declares the form's report filter controls and keeps a database context, an ADODB permissions
' recordset and three permission flags, with the constructor only building the controls.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entidades


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmb_movimentacoes As ComboBox
    Friend WithEvents lab_movimentacoes As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents field_calibre As TextBox
    Friend WithEvents btn_calibre As Button
    Friend WithEvents lbl_calibre As Label
    Friend WithEvents lab_calibre As Label

    Private _contexto As BancoContexto
    ''' <summary>
    ''' Created with the form, so it is never Nothing before being filled.
    ''' </summary>
    Private _permissoes As Recordset = New Recordset
    ''' <summary>
    ''' All three flags start False.
    ''' </summary>
    Private _incluir, _excluir, _alterar As Boolean

    ''' <summary>
    ''' InitializeComponent creates the WithEvents controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
