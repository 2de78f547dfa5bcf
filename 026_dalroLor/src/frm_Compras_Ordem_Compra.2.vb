' Sets up the form by running the designer's initialization, releases the designer's components
' when the form is disposed, and declares the ADODB recordsets, flags and text values that the
' rest of the partial class shares.
Imports ADODB
Imports System.Data.OleDb
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally runs the base Dispose even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose call, and only when the designer
            ' actually created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

#Region "Variaveis 1 Parte"

    ''' <summary>
    ''' These recordsets are created along with the form but stay closed until opened elsewhere.
    ''' </summary>
    Private TbOrdemCompra As New Recordset
    Private TbOrdemCompra_Total As New Recordset
    Private TbPermissoes As New Recordset
    Public X_Nome_Padrao_Transportador As Boolean = False
    Private X_Obriga_Conta_Contabil As Boolean = False
    Private descricaoDepartamentoUsuario As String = ""
    Private codigoDepartamentoUsuario As String = ""
    Private X_Detalhar_Abrir_Custos_Automaticamente_Ordem_Compra As Boolean = False
    ''' <summary>
    ''' A bound of 0 gives each array one element, Nothing, until it is resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private X_Obriga_OT As Boolean = False
    Private X_Obriga_AFI As Boolean = False

    Private Ds_Banco_Dados_SKC As String = ""
    Private Ds_Senha_SKC As String = ""
    Private Ds_Usuario_SKC As String = ""
    Private Nr_Porta_SKC As String = ""
    Private Ds_Endereco_Servidor_SKC As String = ""
    Public Mensagem_AFI_OT As String = ""
    Private validarFiliaisCarteiraPagamento As Boolean = False

#End Region


End Class
