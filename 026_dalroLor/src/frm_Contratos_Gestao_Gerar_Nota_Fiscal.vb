' Declares the fields of a designer-generated Windows Forms form partial class: grid columns and a
' checkbox, repository and service references, an OLE DB adapter, a dataset, row and flag state,
' and two grouping constants, each starting as Nothing, zero or False until set.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports System.Math
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Utilitarios
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports FonteTitulos = Mivorio.Empresarial.Utilitarios.FonteTitulos
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios.Bancarios.CnabContas.UI
Imports Mivorio.Empresarial.Entities.TabelasAuxiliares
Imports Mivorio.Empresarial.Negocios.Bancarios.RegistroTitulos
Imports Mivorio.Empresarial.Entities.Financeiros
Imports Mivorio.Empresarial.Entities.Faturamentos
Imports Mivorio.Empresarial.Repositorio.TabelasAuxiliares
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Negocios.ReformaTributaria

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of the class handle events of these columns and the checkbox through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_VALOR_VARIAVEL As DataGridViewTextBoxColumn
    Friend WithEvents CD_VALOR_FIXO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_NF_CONTRATO As DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_LANCAMENTO_NF_UTILIZADA As DataGridViewTextBoxColumn
    Friend WithEvents X_EMITIDO As DataGridViewTextBoxColumn
    Friend WithEvents chkVendedorIndicadorCadastroEntidade As CheckBox

    ''' <summary>
    ''' These references start as Nothing, so calling a member on any of them before it is assigned
    ''' raises NullReferenceException.
    ''' </summary>
    Private _financeiroRepositorio As FinanceiroRepositorio
    Private _faturamentoRepositorio As FaturamentoRepositorio
    Private _lancamentoServico As PagamentoLancamentoServico
    Private _faturamentoServicoBusca As FaturamentoServicoBusca
    Private _contexto As BancoContexto
    Private _reformaTributariaServico As ReformaTributariaServico

    Dim Dt_Adapter As OleDbDataAdapter

    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Declared as Byte, so this value can only range from 0 to 255.
    ''' </summary>
    Dim Usa_Controle_Natureza_Estoque As Byte
    Dim X_Altera_CME As Boolean

    ''' <summary>
    ''' The type is fully qualified, so the name binds to Entities.Faturamento rather than resolving
    ''' through the imported Faturamento namespaces.
    ''' </summary>
    Private _configuracoesFaturamento As Mivorio.Empresarial.Entities.Faturamento.FaturamentoConfiguracao

    Dim Ds_Natureza_Detalhamento_Servico As DataSet

    ''' <summary>
    ''' The two grouping modes have the distinct values 1 and 0, so a mode compared against them
    ''' matches exactly one of them.
    ''' </summary>
    Const AGRUPAR_CLIENTE_CONTRATO As Integer = 1
    Const AGRUPAR_CLIENTE_SERVICO As Integer = 0

End Class
