' Holds the form-level state of the service order form: ADODB recordsets, flags, tax and
' payment-index values, product minimum sizes, a repository and an ISS rate text box that the
' class's other parts share. The constructor builds the designer controls. Dispose releases the
' designer's components before the base form is disposed.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports nMivorio.Pessoas.Business
Imports System.ComponentModel
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Text
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    Dim TbNotaFaturamentoServicos As New ADODB.Recordset
    Dim TbNotaFaturamento_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim toolTipParaLabel As New ToolTip
    ''' <summary>
    ''' Starts False, so zero values are not allowed until other code sets this flag.
    ''' </summary>
    Dim X_Permitir_Valor_Zerado As Boolean = False
    Dim Pr_Indice_Forma_Pagamento As String = ""
    Dim Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""
    Dim ImpostoDoPedido As New Impostos()
    Dim Cod_Vendedor_Indicador As String = ""
    ''' <summary>
    ''' VB gives an upper bound here, so each array starts with one element at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Finalizacao As Boolean = False
    ''' <summary>
    ''' Minimum sizes are kept as strings defaulting to "0" and are public so callers can set them.
    ''' </summary>
    Public Nr_Largura_Minima_Produto As String = "0"
    Public Nr_Altura_Minima_Produto As String = "0"
    Public Nr_Metro_Quadrado_Minimo_Produto As String = "0"
    Private Repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
    ''' <summary>
    ''' Built in code rather than by the designer, with a comma-decimal default of "0,00".
    ''' </summary>
    Private txt_AlISS As New System.Windows.Forms.TextBox With {.Name = "txt_AlISS", .Text = "0,00"}

    'Exigido pelo Windows Form Designer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block means the base form is still disposed if releasing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not when the finalizer
            ' runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
