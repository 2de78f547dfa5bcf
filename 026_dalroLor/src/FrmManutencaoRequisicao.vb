' Declares a Windows Forms form that keeps two grids: one listing requisitions, each row with a
' checkbox, and one listing item rows with quantity, discount and total columns. Both grids are
' held in a panel and a group box. The form also holds a repository, two DataSets, an item list, a
' current item, a configuration, a user and a branch repository. All of these are shared by the
' form's members. Dispose releases the designer container before the base form.
Imports jalneMex

Imports Mivorio.Empresarial.Bibliotecas.Mensagens
Imports Mivorio.Empresarial.Bibliotecas.String_Functions
Imports Mivorio.Empresarial.Controle
Imports Mivorio.Empresarial.Dominio.Entidades.Requisicoes
Imports Mivorio.Empresarial.Dominio.Repositorios.Requisicoes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmManutencaoRequisicao
    Inherits System.Windows.Forms.Form

#Region "Declarações"
    ''' <summary>
    ''' Field initializers run when the form is built, before InitializeComponent, so this
    ''' repository exists before any control does.
    ''' </summary>
    Private repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
    ''' <summary>
    ''' Each DataSet is created up front, so neither is Nothing when the form first reads it.
    ''' </summary>
    Private DsPesquisaRequisicao As New DataSet
    Private DsPesquisaProdutos As New DataSet
    ''' <summary>
    ''' This list has no New, so it stays Nothing until something assigns it.
    ''' </summary>
    Private ItensRequisicaoes As List(Of Mivorio.Empresarial.Dominio.Entidades.Requisicoes.RequisicaoItem)
    Private RequisicaoItem As Mivorio.Empresarial.Dominio.Entidades.Requisicoes.RequisicaoItem
    Private RequisicaoConfiguracao As Mivorio.Empresarial.Dominio.Entidades.Requisicoes.RequisicaoConfiguracao
    Private Usuario As Mivorio.Empresarial.Entities.Usuarios.Usuario
    ''' <summary>
    ''' The number of decimal places is kept as a String, not as a number.
    ''' </summary>
    Dim NumeroCasasDecimais As String
    Dim _repositorioFilial As Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Forms without designer components leave components as Nothing, and this check skips
            ' that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this sits in Finally, the base form is disposed even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbxProdutosRelacionados As GroupBox
    Friend WithEvents dgvProdutos As DataGridView
    Friend WithEvents pnlGridRequisicoes As Panel
    Friend WithEvents dgvRequisicoes As DataGridView
    ''' <summary>
    ''' This checkbox column is the only way the user can mark requisitions, because every other
    ''' column is a text column.
    ''' </summary>
    Friend WithEvents RequisicaoSelecionar As DataGridViewCheckBoxColumn
    Friend WithEvents RequisicaoCodigo As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoCodigoStatus As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoDescricaoStatus As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoCodigoOperacao As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoDataEmissao As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoCodigoCliente As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoNomeCliente As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoDescricaoCidade As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoUf As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoFantasia As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoValorTotal As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoCodigoOrdemServico As DataGridViewTextBoxColumn
    Friend WithEvents RequisicaoImpressa As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The item grid's columns use upper-case field-style names, unlike the requisition grid's
    ''' columns.
    ''' </summary>
    Friend WithEvents CD_REQUISICAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORIGINAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DEVOLVIDA As DataGridViewTextBoxColumn
    Friend WithEvents NR_SALDO_FATURAR As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents PR_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents X_VALOR_DESCONTO_DIGITADO As DataGridViewTextBoxColumn

End Class
