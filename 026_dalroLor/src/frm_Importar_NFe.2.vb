' Windows Forms form whose fields hold its per-instance state: Boolean flags, parsed note, product
' and protocol data from _Importar_NFe, search DataSets with their BindingSources, and repository
' and service objects created with the form. The constructor builds the designer controls, and
' Dispose releases the designer component container before the base form.
Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim Ds_Caminho_NFE As String = ""
    Dim Nr_CNPJ_Filial As String = ""
    Dim X_Descontar_Retidos As Boolean = False
    Dim X_Permite_Importar_Xml_Diferente As Boolean = True
    Dim X_Importar_Xml_Vinculado_Filial As Boolean = False
    Dim utilizarCodigoInternoImportacaoXML As Boolean = True
    Dim Nota As New List(Of _Importar_NFe.nNFe)
    Dim Produtos As New List(Of _Importar_NFe.nProdutos)
    Dim InformacaoAdicional As New _Importar_NFe.nProtNFe
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Ds_Pesquisa_Item As New DataSet
    Dim Bs_Pesquisa_Item As New BindingSource
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim Codigo_CME As String = ""
    Dim Descricao_CME As String = ""
    Dim tipoImportacao As String = String.Empty
    Dim TodosSelecionados As Boolean = False

    Dim _importarTodos As Boolean = False
    Dim _importarParcelasParaTodas As Boolean = False
    Dim _importacaoSucesso As Integer = 0
    ''' <summary>
    ''' Starts as an empty list, so entries can be added without a null check.
    ''' </summary>
    Dim _notasPeriodoFechado As List(Of String) = New List(Of String)
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""

    Dim MaterialRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Dim _outrasNotasRepositorio As New Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.OutrasNotasRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Dim AlmoxarifadoRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.AlmoxarifadoRepositorio
    Dim _outrasNotasServico As New Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas.OutrasNotasServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Dim _gerarParcelasAutomaticamente As Boolean = False

    ''' <summary>
    ''' Evaluated once when the form instance is created, so this time is fixed at creation plus
    ''' Variaveis._tempoFixoPesquisaZen minutes and only changes if reassigned.
    ''' </summary>
    Dim _tempoRestantePesquisaZen As Date = Date.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
    Dim _isTempoEsperaPesquisaZen As Boolean = False
    Dim _listaCodigosOrdensCompra As New List(Of Integer)

    Dim tipoDocumentoEntrada = False
    Dim cnpjFiltro As String = ""

    ''' <summary>
    ''' The field initializers above, including the repository and service construction, run before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if disposing the component
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
