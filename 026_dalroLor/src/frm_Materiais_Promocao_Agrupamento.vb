' Declares the controls and form-level state of a Windows Forms form, as the designer-generated
' half of a partial class. Fields declared WithEvents let handler methods bind to the labels, text
' boxes, buttons, combo box and grid columns through Handles clauses. Beneath them sit data
' objects (an ADODB recordset, a DataSet with a BindingSource, an OleDb adapter and a
' BancoContexto) plus flags and strings that start as False or empty. The constructor runs
' InitializeComponent, and Dispose releases the component container before handing off to the base
' form.
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports System.Data.SqlClient

Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Criterios
Imports Mivorio.Empresarial.Repositorio
Imports System.Windows.Controls
Imports Mivorio.Empresarial.Repositorio.Repositorios.Interfaces
Imports Mivorio.Empresaria.DBO.DBO
Imports System.Net.Mail
Imports Mivorio.Empresarial.Design.ViewModels.VO.Pos

Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports System.Data.Entity
Imports Mivorio.Empresarial.Utilitarios.DipamConfiguracoes
Imports Mivorio.Empresarial.Negocios.Validacoes.Interfaces

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Promocao_Agrupamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls with Handles clauses;
    ''' assigning a different control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DtFim As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Tabela_Preco As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_VlPromocao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lab_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These six fields are grid columns; X_GERAR is the only checkbox column, and the rest hold
    ''' text.
    ''' </summary>
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txt_PrMaximoDesconto_Produto_Promocao As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents gb_Promocao As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Promocao As System.Windows.Forms.Button
    Friend WithEvents txt_Promocao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Promocao As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_VlPromocao_Gerar As System.Windows.Forms.TextBox
    Friend WithEvents txt_Nome_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCampanhaPromocional As System.Windows.Forms.TextBox
    Friend WithEvents btnCampanhaPromocional As System.Windows.Forms.Button
    Friend WithEvents lblCampanhaPromocional As System.Windows.Forms.Label

    ' Conexao de Dados (SqlServer - Ado.Net) 
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass 'Tabela de Permissoes
    ''' <summary>
    ''' Both objects are created with the form instance, before the constructor body runs, so they
    ''' already exist when InitializeComponent executes.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    ' Pesquisa
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it before any
    ''' assignment do not hit a null reference.
    ''' </summary>
    Dim Pr_Desconto As String = ""

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' Public, so a caller can set it before showing the form; otherwise it stays empty.
    ''' </summary>
    Public Campo_Destino As String = ""

    ''' <summary>
    ''' Holds Nothing until a BancoContexto is assigned to it.
    ''' </summary>
    Dim _contexto As BancoContexto

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the container
        ' throws.
        Try
            ' A False disposing flag means the call comes from finalization, so managed components
            ' are left untouched; the container is also skipped if it was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
