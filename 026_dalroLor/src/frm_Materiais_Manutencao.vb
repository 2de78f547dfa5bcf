' Partial Windows Forms class that declares the form's grid text columns, a few private working
' fields and its disposal logic. Search data is kept in a DataSet that can be exposed through a
' BindingSource, with an OleDb adapter and an ADODB Recordset alongside. Disposal releases the
' component container first and then always runs the base form's disposal.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.Area_Trabalho
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.DTO
Imports Mivorio.Empresarial.Design.Servicos.StatusGenerico.Interfaces
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.Visao.Interfaces
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Models
Imports Mivorio.Empresarial.IntegracaoBigData.Ajudantes
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoTalroLix.Ajudantes
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Ajudantes
Imports Mivorio.Empresarial.IntegracaoNps.Ajudantes
Imports Mivorio.Empresarial.Negocios.Ajudantes
Imports Mivorio.Empresarial.Negocios.Servicos.Interfaces
Imports Mivorio.Empresarial.Registros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Visao.Interfaces
Imports Mivorio.Empresarial.Visao.Ufs
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Bibliotecas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True;
            ' components stays Nothing when no designer component was registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these columns' events through Handles clauses.
    ''' </summary>
    Friend WithEvents CD_SUBGRUPO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_RED_ICMS As DataGridViewTextBoxColumn
    Friend WithEvents DS_ATIVO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_COMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_COMPRIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_CALCULO_QUANTIDADE_PESO As DataGridViewTextBoxColumn

    ''' <summary>
    ''' In VB, field initializers run before the constructor body, so these three objects already
    ''' exist when InitializeComponent is called.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    Private Ds_Pesquisa As DataSet = New DataSet
    Private Bs_Pesquisa As BindingSource = New BindingSource
    ''' <summary>
    ''' No initializer, so the adapter is Nothing until assigned.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    Private btn_sender As Object = New [Object]
    Private Tipo_Dados As String
    ''' <summary>
    ''' All three flags start False.
    ''' </summary>
    Private X_Atualizar_Valor_Tabela_Preco As Boolean = False
    Private X_Informar_Motivo_Alteracao_Preco_Venda As Boolean = False
    Private X_Motivo_Todos As Boolean = False
    ''' <summary>
    ''' Nothing until assigned, since no initializer is given.
    ''' </summary>
    Private _materialClassificacaoTributariaIbsCbsServico As IMaterialClassificacaoTributariaIbsCbsServico

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
