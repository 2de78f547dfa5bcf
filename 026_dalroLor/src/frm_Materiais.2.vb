' Holds the recordsets, option flags, edit buffers and material repository used by this form,
' builds its designer controls on construction, and releases them on disposal.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbMateriais As New Recordset
    Private TbPermissoes As New Recordset
    Dim frm_Detalhamento As String = ""
    Dim X_Atualizar_Valor_Tabela_Preco As Boolean = False
    Dim X_Gera_Codigo_Barras_Produtos_Novos As Boolean = True
    Dim X_Informar_Motivo_Alteracao_Preco_Venda As Boolean = False
    Dim X_Vl_Editado As Boolean = False
    Dim Vl_Venda_Aux As String = String.Empty
    Dim removeuFoto As Boolean = False
    Dim X_Selos_IPI As Boolean = False
    Private codigoIdentificacao As String = ""
    ''' <summary>
    ''' Created once per form with the instance from ObterInstancia; ReadOnly prevents reassignment
    ''' after construction.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' In Visual Basic, (0) declares one element at index 0, so both arrays start with a single
    ''' Nothing entry.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Dispose still runs if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
