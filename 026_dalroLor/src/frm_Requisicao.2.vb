Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD
Imports nMivorio.Engine.Servicos
Imports dalroLor.Telas.frm_GerenciaCte
Imports dalroLor.Telas
Imports dalroLor.Funcoes
Imports dalroLor.SQL_Empresarial

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    'Variáveis Locais
    Dim TbRequisicao As New ADODB.Recordset
    Dim TbRequisicao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Gerar_Item_OS As Boolean = True
    Dim X_Gerar_Lancamento_Contabil As Boolean = False
    Dim Origem_Estoque As Long = 0
    Dim Cod_Carteira_Padrao As String = ""
    Dim Cod_FrPagto_Padrao As String = ""
    Dim Cod_Frete_Padrao As String = ""
    Dim Cod_PrEntrega_Padrao As String = ""
    Dim X_Bloquear_Janela_Orcamento As Boolean = False
    ''' <summary>
    ''' These options start out allowing the change.
    ''' </summary>
    Dim X_Altera_Requisicao_Parcial As Boolean = True
    Dim X_Permitir_Alterar_Carteira_Requisicao As Boolean = True
    Dim X_Permitir_Alterar_Forma_Pgto_Requisicao As Boolean = True
    Dim X_Obriga_Conta_Contabil As Boolean = False
    Dim X_AbrirCustoAutomaticamente As Boolean = False
    ''' <summary>
    ''' An upper bound of 0 gives each array a single element, Nothing until assigned, and it must
    ''' be ReDim'd to hold more.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Obriga_OT As Boolean = False 'Verifica se existe a informação obrigatóriedda da ordem de trabalho
    Dim X_Obriga_AFI As Boolean = False 'Verifica se existe a informação obrigatóriedda da AFI

    Dim Ds_Banco_Dados_SKC As String = ""
    Dim Ds_Senha_SKC As String = ""
    Dim Ds_Usuario_SKC As String = ""
    Dim Nr_Porta_SKC As String = ""
    Dim Ds_Endereco_Servidor_SKC As String = ""

    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    Public Mensagem_AFI_OT As String = ""

    'Empreendimento
    Dim xControlaReimpressaoRequisicao As Boolean = False
    Dim controlaImpressaoRequisicao As Boolean = False
    Dim validarFiliaisCarteiraPagamento As Boolean = False 'Validar se as filiais (empresa da requisição e empresa da carteira) são as mesmas, para de fato usá-las.
    Dim Cod_CME As String = ""
    Dim Ds_CME As String = ""
    Dim Ds_UF_Entidade As String = ""
    ''' <summary>
    ''' Reduction and tax rates are held as text and start at "0".
    ''' </summary>
    Dim Pr_Reducao_ICMS As String = "0"
    Dim Pr_Reducao_ICMSST As String = "0"
    Dim Aliquota_Margem_ST As String = "0"
    Dim Aliquota_ICMS As String = "0"
    Dim Aliquota_ICMS_ST As String = "0"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not from the finalizer, and
            ' components stays Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form is disposed in Finally, so it still releases its resources when
            ' disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
