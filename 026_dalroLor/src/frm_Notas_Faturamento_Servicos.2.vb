' Holds the form's shared state: ADODB recordsets, header data, current and previous value arrays,
' and business and repository objects built on one shared base instance. The constructor builds
' the designer controls, and Dispose releases the designer container before the base form.
Imports dalroLor.MasterFaturamentoXml
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.IntegracaoBigData
Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each recordset here is created empty along with the form instance.
	''' </summary>
	Private TbNotaFaturamentoServicos As New ADODB.Recordset
	Private TbNotaFaturamento_Total As New ADODB.Recordset
	Private TbPermissoes As New ADODB.Recordset
	Private frm_Detalhamento As String = ""
	Private Dados_Cabecalho As Dados_Cabecalho = New Dados_Cabecalho
	Private Cod_Vendedor_Indicador As String = ""

	Private X_Reprocessar_IRRF_NF As Boolean = False

	Private toolTipParaLabel As New ToolTip
	''' <summary>
	''' Declared with upper bound 0, so the array starts with exactly one element.
	''' </summary>
	Private Vetor_Dados_Atual(0) As String
	Private Vetor_Dados_Anterior(0) As String
	Private TbNotaFaturamentoCabecalho As New ADODB.Recordset
	Private _condicaoEspecialServicoAnterior As Boolean = False
	Private _NomeTelaChamou As String = ""
	''' <summary>
	''' With no As clause these fields are typed Object, so calls on them are late-bound; both wrap
	''' the same ObterInstancia result.
	''' </summary>
	Private _itemLancamentoServico = New ItemLancamentoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
	Private _financeiroRepositorio = New FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and only when the designer
            ' created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
