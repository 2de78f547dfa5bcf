' Holds the state for a stock query form: an ADODB recordset, eleven DataSets each with a
' like-named BindingSource, a decimal-places setting, display and validation flags, and a
' background colour. All of these fields are created with the instance, before InitializeComponent
' runs in the constructor. Dispose releases designer components and then hands off to the base
' form.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports CrystalDecisions.Shared

Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    Dim TbPermissoes As New ADODB.Recordset

    Dim Ds_Estoque_Filiais As New System.Data.DataSet
    Dim Ds_Estoque_Generico As New System.Data.DataSet
    Dim Ds_Estoque_Agregado As New System.Data.DataSet
    Dim Ds_Estoque_Series As New System.Data.DataSet
    Dim Ds_Estoque_Lotes As New System.Data.DataSet
    Dim Ds_Estoque_Almoxarifado As New System.Data.DataSet
    Dim Ds_Pesquisa_Tabela_Preco As New System.Data.DataSet
    Dim Ds_Localizacao_Estoque_Filial As New System.Data.DataSet
    Dim Ds_Codigos_Identificacao As New System.Data.DataSet
    Dim Ds_VlVenda_Indice_FrPagto As New System.Data.DataSet
    Dim Ds_OrdensdeCompra As New System.Data.DataSet

    Dim Bs_Estoque_Filiais As New System.Windows.Forms.BindingSource
    Dim Bs_Estoque_Generico As New System.Windows.Forms.BindingSource
    Dim Bs_Estoque_Agregado As New System.Windows.Forms.BindingSource
    Dim Bs_Estoque_Series As New System.Windows.Forms.BindingSource
    Dim Bs_Estoque_Lotes As New System.Windows.Forms.BindingSource
    Dim Bs_Estoque_Almoxarifado As New System.Windows.Forms.BindingSource
    Dim Bs_Pesquisa_Tabela_Preco As New System.Windows.Forms.BindingSource
    Dim Bs_Localizacao_Estoque_Filial As New System.Windows.Forms.BindingSource
    Dim Bs_Codigos_Identificacao As New System.Windows.Forms.BindingSource
    Dim Bs_VlVenda_Indice_FrPagto As New System.Windows.Forms.BindingSource
    Dim Bs_OrdensdeCompra As New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Unit values default to two decimal places.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer = 2
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    Dim X_Exibir_Caracteristica As Boolean = True
    Dim X_Exibir_Produto_Inativo As Boolean = True

    Dim X_USA_OPTIONS_CONSULTA_ESTOQUE As Boolean = False

    ''' <summary>
    ''' FromHtml parses the hex string into a Color with red, green and blue each 235, a light grey.
    ''' </summary>
    Dim Cor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml("#EBEBEB")

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True,
            ' and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
End Class
