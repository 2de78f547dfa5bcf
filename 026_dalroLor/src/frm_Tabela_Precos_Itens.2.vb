' Declares the form's per-instance state (three ADODB recordsets, numeric and discount values held
' as strings, one-element arrays, an index starting at -1), its constructor and the disposal of
' its designer components.
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each recordset is created by New when the field is initialized, so the object exists before
    ''' any form code runs.
    ''' </summary>
    Dim TbTabela_PrecosItens As New ADODB.Recordset
    Dim TbTabela_Precos_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Public Nr_Margem_ST As String = "0"
    Public Pr_IPI As String = "0"
    Dim Desconto_Adicional As String = ""
    Dim Desconto_Promocional As String = ""
    Dim Nr_Ordem_Itens As Integer = 0
    ''' <summary>
    ''' An upper bound of 0 makes each array start with one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public indexMaterialAjusteManualImportadoArquivo As Integer = -1

    ''' <summary>
    ''' InitializeComponent builds the designer controls, so code using those controls needs this
    ''' constructor to have run first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
