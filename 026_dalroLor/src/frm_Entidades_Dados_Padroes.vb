' Declares the fields of a Windows form: text boxes, buttons and labels for price table, payment
' method, seller and company, plus grid columns, three ADODB recordsets, integer counters and two
' string arrays. The constructor builds the controls through InitializeComponent, and Dispose
' releases the component container before the base form cleans up.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Excecoes
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Framework.Controles.Enumeracoes
Imports Mivorio.Framework.Classes
Imports Mivorio.Empresarial.Controles
Imports nMivorio.Engine.Estaticas.Formularios
Imports Mivorio.Framework.Exceptions
Imports Mivorio.Framework.Formularios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Entidades_Dados_Padroes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles receive these controls' events.
    ''' </summary>
    Friend WithEvents btn_Tabela_Preco As Button
    Friend WithEvents Label48 As Label
    Friend WithEvents txt_Tabela_Preco As TextBox
    Friend WithEvents lbl_Forma_Pagamento As Label
    Friend WithEvents btn_Forma_Pagamento As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents txt_Forma_Pagamento As TextBox
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents lbl_Empresa As Label
    Friend WithEvents btn_Empresa As Button
    Friend WithEvents lab_Empresa As Label
    Friend WithEvents txt_Empresa As TextBox
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents CD_TRANSPORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_TRANSPORTADOR As DataGridViewTextBoxColumn

    '****************************************************************
    '*   Variáveis a serem utilizadas no processamento de dados     *
    '****************************************************************

    Private TbEntidades_Dependentes As Recordset = New Recordset
    ''' <summary>
    ''' These initializers run when the form is constructed, before the constructor body, so each
    ''' recordset exists but starts closed.
    ''' </summary>
    Private TbEntidades As Recordset = New Recordset
    Private TbPermissoes As Recordset = New Recordset

    ''' <summary>
    ''' Int32 fields start at zero until code assigns them.
    ''' </summary>
    Private Linha_Atual As Int32

    Private Numero_Casas_Decimais_Vl_Unitario As Int32

    Private Numero_Casas_Decimais_DT_NASCIMENTO As Int32

    ''' <summary>
    ''' Declared with upper bound 0, so each array holds exactly one string, Nothing until set;
    ''' growing it needs ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, and only if the
            ' container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
