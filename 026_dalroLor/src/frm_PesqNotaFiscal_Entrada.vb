' Declares the grid columns and private state of a Windows Forms form, then builds the form in its
' constructor and releases its component container on disposal. The constructor's field
' initializers fill in the dataset, flags and counters before any designer setup runs.
Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the columns WithEvents lets event handlers attach to them through Handles clauses,
    ''' and Friend makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_SINTEGRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERIE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents CD_NF_DEVOLVIDA As DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORNECEDOR As DataGridViewTextBoxColumn
    ''' <summary>
    ''' X_IMPORTAR is the only check-box column here; every other column holds text.
    ''' </summary>
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_CONVERTIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_CONVERTIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents AL_MARGEM_SUBST As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_IMPORTAR_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTRADA_ITEM As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Created by its initializer, so the dataset already exists when the constructor body runs,
    ''' unlike the adapter below, which stays Nothing until assigned.
    ''' </summary>
    Private Ds_Pesquisa_Itens As New DataSet
    Private Dt_Adapter_Itens As OleDb.OleDbDataAdapter
    Private _usuarioRepositorio As Usuarios.UsuarioRepositorio
    ''' <summary>
    ''' Set to an empty string so it is never Nothing before first assignment.
    ''' </summary>
    Private Filtro_CFOP_Dados_Automatico As String = ""
    Private Nr_Ordem_Itens As Integer = 0

    Private X_Pesquisou As Boolean = False
    Private X_Devolucao As Boolean = False

    ''' <summary>
    ''' The only flag here that starts True; the other two start False.
    ''' </summary>
    Private X_Validar_Saldo_Importacao As Boolean = True

    ''' <summary>
    ''' Both decimal counts start at zero until set.
    ''' </summary>
    Private nrDecimaisQtdEntrada As Integer = 0
    Private nrDecimaisVlUnitarioEntrada As Integer = 0

    ''' <summary>
    ''' Field initializers run before this body, so InitializeComponent sees the dataset and flag
    ''' defaults already in place.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base Dispose runs even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call and only if it was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
