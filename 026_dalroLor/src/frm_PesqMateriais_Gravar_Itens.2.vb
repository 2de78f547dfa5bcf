' Declares per-instance state for a Windows Forms form: Boolean switches that start False, text
' fields that start empty or at "0", and DataSet and BindingSource objects created with each
' instance. The constructor builds the designer controls, and Dispose frees the component
' container before handing off to the base form.
Imports Adodb

Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim X_Pesquisa_Nome_Digitado As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim X_Exibir_Estoque As Boolean = False
    Dim X_Validar_Comissao_Tabela_Preco As Boolean = False
    Dim Cod_Item_Ocultar As String = ""

    Dim X_Habilitar_Desconto_Orcamento As Boolean = False
    Dim X_Habilitar_Desconto_Requisicao As Boolean = False
    Dim X_Permitir_Desconto_Item As Boolean = False
    Dim X_Material_Promocao As Boolean = False
    Dim frm_Chamou_Pesquisa As String = ""

    ''' <summary>
    ''' Discount percent and amount are held as text starting at "0", so any arithmetic must parse
    ''' them first.
    ''' </summary>
    Dim Pr_Desconto As String = "0"
    Dim Vl_Desconto As String = "0"

    Dim Pr_Comissao_Item As String = "0"
    Dim Pr_Comissao_Servico As String = "0"

    Dim Cod_Tabela_Preco As String = ""
    Dim Cod_Almoxarifado_Padrao As String = ""

    Dim Ds_Tabela_Pesquisa As String = ""

    Dim dadosEstoqueFilial As New BindingSource
    Dim dadosEstoqueFilialTotal As New BindingSource

    Dim Ds_Estoque_Almoxarifado As New DataSet

    Dim Ds_Estoque_Agregado As New DataSet
    Dim Bs_Estoque_Agregado As New BindingSource

    Dim Ds_Estoque_Generico As New DataSet
    Dim Bs_Estoque_Generico As New BindingSource

    Dim Ds_VlVenda_Indice_FrPagto As New DataSet
    Dim Bs_VlVenda_Indice_FrPagto As New BindingSource

    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' AndAlso skips the container when disposing is False, as on the finalizer path, or
            ' when no components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running in Finally means the base cleanup still happens if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
