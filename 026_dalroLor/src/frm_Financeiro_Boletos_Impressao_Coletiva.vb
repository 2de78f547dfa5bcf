' Declares part of a Windows Forms form: ten grid text columns, group lookup controls, and the
' state fields its other members share. The constructor runs the designer setup, and Dispose
' releases the component container before the base form. Public fields start empty, False or zero,
' so other code may read them before anything assigns them.
Imports calviFen.DeclaracaoImportacao.ImportaCaoExportacao
Imports calviFen.DeclaracaoImportacao.CalculoImpostosTransacao
Imports nMivorio.SuporteOnline
Imports dalroLor.BuscarPlanilha
Imports dalroLor.Boletos
Imports dalroLor.Boletos.Itau
Imports TabelaPrecoBuscar = dalroLor.BuscarPlanilha
Imports dalroLor.Boletos.Bradesco
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports System.Net.Mail
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Ten text columns, declared WithEvents so handlers can attach with Handles clauses.
    ''' </summary>
    Friend WithEvents NR_ATRASO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SACADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SACADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONVENIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONVENIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_NOSSO_NUMERO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ADIANTAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMAIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMAIL_BOLETO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label

    ''' <summary>
    ''' Created along with the form instance, so it exists before any member uses it.
    ''' </summary>
    Dim ImprimirBoletos As New Boletos.ImpressaoDeBoleto
    Public Lista_Email As New List(Of Email)
    Public dataTable As New DataTable
    Public X_Enviar_Boletos_Por_Email As Boolean = False
    Public Convenio As String = ""
    Public NrNosso_Numero As String = ""
    Public Nr_Copias As String = ""
    Public Quantidade_Boletos_Enviar As Integer = 0
    Public Ds_Retorno_Completo_Boleto As String = ""
    Public Cod_Retorno_Boleto As Integer = 0

    ''' <summary>
    ''' Also created eagerly, while _repositorioFinanceiro below stays Nothing until something
    ''' assigns it.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    Dim Ds_Boletos As New DataSet
    Dim Bs_Boletos As New BindingSource
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    Dim Ds_Tabela As DataTable
    Dim Linha_Atual As Integer
    Dim X_Bloquear_Nosso_Numero As Boolean = False
    Dim frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro
    Private Filtro_Renegociacao As String = String.Empty
    Private _repositorioFinanceiro As FinanceiroRepositorio

    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns, so any added setup must follow that
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and the
            ' Nothing check covers forms whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
