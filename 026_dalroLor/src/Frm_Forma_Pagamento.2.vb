' Declares the form's state (two ADODB recordsets, a DataSet with a BindingSource, two flags and
' two string arrays), a constructor that builds the designer controls, and disposal of the
' designer's components.
Imports System.Drawing.Image
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports SummaryDataGrid
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.BdMivorio
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.DadosTabelasBasicas


Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbFrPagto As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset


    Private Ds_Intervalos As New DataSet
    Private Bs_Intervalos As New BindingSource

    Private X_Fluxograma_Situacoes As Boolean = False

    ''' <summary>
    ''' In VB a bound of 0 gives each array one element at index 0, so any other size needs a ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs first so the designer's controls exist before other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal (disposing True), and the list is
            ' skipped when it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
