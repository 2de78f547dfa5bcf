' Holds the state of the coupon import form: three DataSets, each paired with a BindingSource,
' plus option flags that default to False, except X_Verificar_Documento_Referenciado, which
' defaults to True. It also holds the designer-style constructor and disposal.
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Each DataSet is paired with the BindingSource declared right below it, and both are created
    ''' along with the form instance.
    ''' </summary>
    Private Ds_Titulos As New DataSet
    Private Bs_Titulos As New BindingSource

    Private Ds_Pesquisa_Itens As New DataSet
    Private Bs_Pesquisa_Itens As New BindingSource

    Private Ds_Pesquisa_Itens_Devolucao As New DataSet
    Private Bs_Pesquisa_Itens_Devolucao As New BindingSource

    Private Cd_Tipo_Devolucao As Long = 0

    Private X_Verificar_Documento_Referenciado As Boolean = True

    Private X_Pesquisou As Boolean = False
    Private Nr_Grid_Selecionada As Int32 = 0

    Private Cod_Cliente_Padrao As String = String.Empty

    ''' <summary>
    ''' Habilitar a importação de titulo(s) por regra , para gerar Observação de texto automática 
    ''' </summary>
    Private X_Gerar_Observacao_Regra_Automatico As Boolean = False
    Private X_Busca_Carteira_Entidade As Boolean = False
    Private X_Busca_Forma_Pagamento_Entidade As Boolean = False
    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private ImportarObservacaoDocumentoDevolvido As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True, and only if the
            ' components container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form's cleanup still runs if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
