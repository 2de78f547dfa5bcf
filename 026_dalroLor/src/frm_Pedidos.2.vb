' Holds the form's working state: ADODB recordsets, repositories bound to the shared enterprise
' database instance, and text fields and flags whose defaults apply until other code sets them.
' The constructor builds the designer controls, and Dispose releases the designer component
' container before handing off to the base form.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.DBO.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pedidos
    Inherits Form

    ''' <summary>
    ''' Because each name is declared As New, every one gets its own Recordset instance when the
    ''' form is created.
    ''' </summary>
    Private TbPedidos, TbPedidos_Total, TbPermissoes As New ADODB.Recordset
    Private toolTipParaLabel As New ToolTip
    Private _funcoesGenericasEnderecoEntrega As New FuncoesGenericasEnderecoEntrega
    Private Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Public Cd_Usuario_Autorizou_Pendencia_Financeira As String = String.Empty
    Private Cod_Tipo_Documento As String = "5"
    ''' <summary>
    ''' An upper bound of 0 gives each array one element, which starts as Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
    Private Repositorio As New RepositorioBase
    Private Ds_Especie_NFE As String = ""
    Private Ds_Marca_NFE As String = ""
    Private Pr_Maximo_Desconto_Usuario As String = ""
    Private Cod_Frete_Padrao As String = ""
    Private Cod_Tipo_Pedido_Padrao As String = ""
    Private Vl_Desconto_Itens As String = ""
    Private Vl_Desconto_Servico As String = ""
    Private Ds_Tipo_Item_OP As String = ""
    ''' <summary>
    ''' These two start as "0" rather than empty text like the other string fields.
    ''' </summary>
    Private Al_PIS As String = "0", Al_COFINS As String = "0"
    Private X_Permite_Copiar As Boolean = False
    Private X_Permite_Cancelar_Pedido As Boolean = True
    Private X_Permite_OC_Repetida As Boolean = True
    Private X_Exportar_Cod_Pedido_OBS_NF As Boolean = True
    Private tipoNf As Integer = 0
    Private recalcularParcelas As Boolean = False

    Private _codigoItemEnderecoEntrega As Integer = 0

    Private ClienteAtivo As Boolean = True

    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private formaPagamentoAlterada As Boolean = False

    Private controlarLiberacaoDesconto As Boolean = False

    ''' <summary>
    ''' The repositories all take the single instance returned by ObterInstancia, so they share that
    ''' database access object.
    ''' </summary>
    Private _financeiroRepositorio As New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    Private _materialRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' With no As clause, this field is typed Object, so calls on it bind at run time.
    ''' </summary>
    Private _itemLancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.ItemLancamentoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form disposes even if releasing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
