' Keeps a partial form's option flags, three text values and two repositories, and its constructor
' builds the repositories before the designer controls are created.
Imports System.ComponentModel
Imports Mivorio.Empresarial.IntegracaoBigData.Models
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Busca_Pedidos_Pendentes
    ''' <summary>
    ''' These three values start as empty strings rather than Nothing.
    ''' </summary>
    Private Aliquota_ICMS As String = ""
    Private Aliquota_IPI As String = ""
    Private Vl_Venda As String = ""
    ''' <summary>
    ''' With no initializer this flag, like OrdemAlfabetica, starts as False.
    ''' </summary>
    Dim X_Usa_Restricao As Boolean 'Declarando variável do tipo boleana!
    Dim X_Pesquisou As Boolean = False
    Dim X_Filtrar_Filial As Boolean = True
    Dim X_Exportar_Cod_Pedido_OBS_NF As Boolean = True
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    Dim OrdemAlfabetica As Boolean
    Dim controlarLiberacaoDesconto As Boolean = False

    Private ReadOnly _repositorioFilial As FilialRepositorio
    Private ReadOnly _repositorioMaterial As MaterialRepositorio

    Public Sub New()
        ' ReadOnly fields can only be set in the constructor, and both are assigned before
        ' InitializeComponent, so they already exist while the controls are being built.
        _repositorioFilial = New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        _repositorioMaterial = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        InitializeComponent()
    End Sub

End Class
