' Declares the controls and working fields of a Windows Forms form and supplies its constructor
' and disposal. The toolbar buttons, menu item, grid columns and accounting-table label, button
' and text box are held as fields that event handlers can attach to. The other fields hold import
' state: string fields start empty, Boolean flags start at fixed defaults, and the service for
' other notes is created from RepositorioBaseEmpresarial.ObterInstancia as the form is
' constructed. Dispose releases the components container before the base form does its own
' cleanup.
#Region "Imports"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, and rebinds
    ''' them whenever a field is reassigned.
    ''' </summary>
    Private WithEvents ToolStripSeparator1 As ToolStripSeparator
    Private WithEvents btn_Download_NFE As ToolStripButton
    Private WithEvents btn_Manifestar_NFE As ToolStripButton
    Private WithEvents btn_Atualizar_NCM As ToolStripMenuItem
    Private WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Private WithEvents CD_MATERIAL_VINCULADO As DataGridViewTextBoxColumn
    Private WithEvents CD_CODBARRA As DataGridViewTextBoxColumn
    Private WithEvents CD_CODBARRA_XML As DataGridViewTextBoxColumn
    Private WithEvents CD_NCM_ITEM As DataGridViewTextBoxColumn
    Private WithEvents CD_CME As DataGridViewTextBoxColumn
    Private WithEvents DS_CME As DataGridViewTextBoxColumn
    Private WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Private WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Private WithEvents DS_CFOP As DataGridViewTextBoxColumn
    Private WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Private WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Private WithEvents VL_TOTAL_ITEM As DataGridViewTextBoxColumn
    Private WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As DataGridViewTextBoxColumn
    Private WithEvents CD_ORIGEM As DataGridViewTextBoxColumn
    Private WithEvents CD_ID As DataGridViewTextBoxColumn
    Private WithEvents AL_IPI_ITEM As DataGridViewTextBoxColumn
    Private WithEvents lblTabelaContabil As Label
    Private WithEvents btnTabelaContabil As Button
    Private WithEvents labTabelaContabil As Label
    Private WithEvents txtTabelaContabil As TextBox

#Region "Declarações"

    Private Cod_Fornecedor As String
    Private Ds_UF_Entidade As String

    ''' <summary>
    ''' Starting values only: user access starts allowed and importing IPI from the product record
    ''' starts off.
    ''' </summary>
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True
    Private Ds_Caminho_NFE As String = ""
    Private Nr_CNPJ_Filial As String = ""
    Private Nr_CNPJ_Destinatario As String = ""
    Private X_Importar_IPI_Cadastro_Produto As Boolean = False
    ''' <summary>
    ''' Dim at class level makes the field Private; with no As clause its type is Object, holding an
    ''' empty string.
    ''' </summary>
    Dim _CNPJAdquirenteEncomendanteNaoCadastrado = ""
    ''' <summary>
    ''' Field initializers run before the constructor body, so this service already exists when
    ''' InitializeComponent runs.
    ''' </summary>
    Private _outrasNotasServico As OutrasNotasServico = New OutrasNotasServico(RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' No initializer, so this stays Nothing until assigned, as do the tax classification service
    ''' and the financial repository.
    ''' </summary>
    Private _bancoContexto As BancoContexto
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico

    ''' <summary>
    ''' One DataSet and one BindingSource exist per form instance and are reused rather than
    ''' recreated.
    ''' </summary>
    Private Ds_Pesquisa As DataSet = New DataSet
    Private Bs_Pesquisa As BindingSource = New BindingSource

    Private utilizarCodigoInternoImportacaoXML As Boolean = True
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Private _repositorioFinanceiro As FinanceiroRepositorio

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components container throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed components
            ' container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
