' Declares one part of the CTe import form: its designer controls, its form-level state (lists,
' datasets, binding sources, service references and flags) and its construction and disposal. The
' constructor builds the controls after the field initializers have run, and Dispose releases the
' designer's component container before the base form cleans up.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Negocios.Produtos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports dalroLor._Importar_CTe
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_Centro_Custo As Button
    Friend WithEvents lbl_Centro_Custo As Label
    Friend WithEvents pnl_ContaGerencial As Panel
    Friend WithEvents lbl_Conta_Gerencial As Label
    Friend WithEvents btn_Conta_Gerencial As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Conta_Gerencial As TextBox

    Dim Cod_Fornecedor As String
    Dim Ds_UF_Entidade As String
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim Ds_Caminho_CTe As String = ""
    Dim _materialRepositorio As MaterialRepositorio
    Dim X_Obrigatorio_Fornecedor_57_8 As Boolean = False
    Dim Nr_CNPJ_Filial As String = ""
    ''' <summary>
    ''' The Integer literal 7 is converted on assignment, so the field holds the string "7".
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As String = 7
    Dim Numero_Regime_Apuracao_Custo As Integer
    Dim CTe As Importar_CTe
    ''' <summary>
    ''' Created at field initialization, so these lists start empty rather than Nothing.
    ''' </summary>
    Dim Nota As New List(Of nCTe)
    Dim Documentos As New List(Of nDocumentos)
    Dim X_Descontar_Retidos As Boolean = False
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim FormLoading As New frm_Aguarde_Processamento
    Dim Ds_Pesquisa_Item As New DataSet
    Dim Bs_Pesquisa_Item As New BindingSource
    Dim _contextoIoc As BancoContexto
    Dim _compraConfiguracaoServico As CompraConfiguracaoServico
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim _configuracoesPadraoSistema As ConfiguracoesPadraoSistema
    Private _integracaoZenServico As IntegracaoZenServico

    ''' <summary>
    ''' Computed once per instance, at construction: with Variaveis._tempoFixoPesquisaZen at 5 and
    ''' the form created at 10:00, this holds 10:05.
    ''' </summary>
    Private _tempoRestantePesquisaZen As DateTime = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
    Private _isTempoEsperaPesquisaZen As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, and only if a container was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
