' Declares the per-instance state of a Windows form: status values, tax rates and flags with fixed
' defaults, ADODB recordsets, and repository and service objects. In Visual Basic these field
' initializers run at the start of the constructor, before InitializeComponent builds the
' controls. Dispose releases the designer's components before the base form does its own cleanup.
Imports Ninject
Imports Mivorio.Empresarial.Bibliotecas.FuncoesX
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both statuses start at the fixed defaults Indefinido and NaoEnviada until other code assigns
    ''' them.
    ''' </summary>
    Dim _statusLancamento As Enums.Faturamento.EStatusLancamento = Enums.Faturamento.EStatusLancamento.Indefinido
    Dim _statusNfe As Enums.Faturamento.EStatusNfe = Enums.Faturamento.EStatusNfe.NaoEnviada
    ''' <summary>
    ''' Rates are held as strings starting at "0", so any arithmetic on them needs a conversion
    ''' first.
    ''' </summary>
    Dim AliquotaCOFINS As String = "0"
    Dim AliquotaPIS As String = "0"
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Cod_Tabela_Preco_Validar As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim Ds_Grade_Tributaria As New DataSet
    Dim LotesIndisponiveis As New List(Of Produto)
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim TbNotaEmitida_Total As New ADODB.Recordset
    Dim TbNotaEmitidaCabecalho As New ADODB.Recordset
    Dim TbNotaEmitidaItens As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Bloquear_Edicao_Dados As Boolean = False
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim X_Gerar_Observacao_Regra_Automatico As Boolean = False
    Dim X_Obrigatorio_Finalidade_Saida As Boolean = False
    Dim X_Obrigatorio_Protocolo_ISP As Boolean = False
    Dim X_Obrigatorio_Tecnico As Boolean = False
    Dim X_Obrigatorio_Tipo_Acesso As Boolean = False
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim xAlteraValorFaturamento As Boolean = True
    Dim X_Usa_Grade_Tributaria As Boolean = False
    Dim X_Utiliza_Abreviatura_Un_Conversao As String = ""
    Dim xAbrirTelaParaInserirNovoRegistro As Boolean = False
    Dim PercentualImpostoSeletivo As Decimal = 0
    Dim PercentualCompraGovernamental As Decimal = 0
    Dim _empresaRepositorio As New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim _faturamentoRepositorio As New FaturamentoRepositorio
    ''' <summary>
    ''' Built once per form with the company and branch codes as they are when the form is created.
    ''' CInt raises an exception if either code cannot be converted to an integer, which stops the
    ''' form from being constructed. Later changes to those codes do not reach this instance.
    ''' </summary>
    Dim _loteServico As New LoteServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia,
                                        CInt(Variaveis.Codigo_Empresa),
                                        CInt(Variaveis.Codigo_Filial), [Enum].OrigemLancamento.TelaOutrasNotas)
    Dim _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim _outrasNotasRepositorio As New OutrasNotasRepositorio()
    Dim AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio()
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Atual(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if releasing the components throws.
        ' components is checked for Nothing before it is used.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
