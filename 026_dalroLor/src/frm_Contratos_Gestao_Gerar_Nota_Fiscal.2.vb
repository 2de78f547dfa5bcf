Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Exceptions
Imports Mivorio.Empresarial.Entities
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Globais
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    ''' <summary>
    ''' The ADODB Recordset is created empty with the form and holds no rows until it is opened.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource
    Dim Ds_Configuracao_NF As New DataSet
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    ''
    'Variaveis para guardar os valores da configuração NF
    Dim Al_INSS As String = "0"
    ''' <summary>
    ''' The rates are kept as text and default to "0", so each rate reads as zero until the NF
    ''' configuration is loaded. They must be converted to numbers before any arithmetic.
    ''' </summary>
    Dim Al_IRRF As String = "0"
    Dim Al_CSLL As String = "0"
    Dim Al_ISS As String = "0"
    ''
    ''Variaveis de controle para exibir - 04/11/2011
    Dim X_Exportar_OBS_Contrato As Boolean = False
    ''
    ''Variaveis de controle exibição - 30/11/2011
    Dim X_Filtrar_Dt_Login_Vl_Variavel_Contrato As Boolean = False
    Dim X_Filtrar_Dt_Login_Vl_Fixo_Contrato As Boolean = False
    ''    
    ''Variavel de configuração gerar nota
    Dim X_Validar_Dt_Servidor_Validade_Contrato As Boolean = False
    ''
    ''Variavel para exportar valor da $$$ da nf
    Dim X_Obs_Contrato_Vinculado As Boolean = False
    Dim X_Obs_Valor_Fixo As Boolean = False
    Dim X_Obs_Valor_Variavel As Boolean = False
    ''
    ''Variavel para puxar o filtro de data de acordo com a data selecionada - 21/03/2013 
    Dim X_Filtrar_Data_Inicial_Cabecalho_Contrato As Boolean = True
    ''
    ''Variavel para controle da quantidade de Notas a serem geradas por contrato vinculado
    Dim X_Buscar_Notas_QTD_Vinculado_Contrato As Boolean = False
    ''
    ''Controle para não alterar o valor do contrato de acordo com o contrato na tela associado - 19/02/2014
    Dim X_Atualiza_Contrato_de_Acordo_com_indice As Boolean = True
    ''
    ''Variavel de configuração quando um contrato possui serviço sem faturamento no mês. Ele gera todos pois acha que somente um foi gerado registro
    ''negativo no docfiscais infoutros, porém quando o serviço possui mais de um registro no docfiscais e deu registro negativo somente de um ele gera 
    ''notas desnecessáriamente, com essa variavel quando um faturamento teve um registro sem faturamento no mês quando ela estiver como TRUE o campo 
    ''Servico_Sem_Faturamento_Mes da tabela contratos recebe true, e não gera as notas desnecessáriamente.
    Dim X_Servico_Sem_Faturamento_Mes As Boolean = False
    ''
    ''Variavel para controlar a data de geração quando data de geração selecionado for 01/01/2017
    Dim Ds_Mes As String = ""
    Dim _valorTotalDescontoServicoFixo As Double = 0
    Dim _utilizarDescontoBonificacaoServicosFixos As Boolean = True

    Dim validarFiliaisCarteiraPagamento As Boolean = False
    ''
    ''Variavel para pesquisa de contratos por parte de qualquer dado do contrato
    Dim Filtro_Pesquisa As String = ""
    ''

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the components throws, so the
        ' form's own window resources are still released.
        Try
            ' Components are only disposed on an explicit Dispose call, because from the finalizer
            ' other managed objects may already be collected. The Nothing check covers a form
            ' whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
