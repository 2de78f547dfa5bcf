' Part of the pending-quotes search form: it releases the designer's component container when the
' form is disposed, holds the form's per-instance state fields, and builds the designer controls
' when the form is created. The fields are only declared and initialised here.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' Components are released only on explicit disposal, and skipped when the container
            ' was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim Aliquota_ICMS As String = ""
    Dim Aliquota_IPI As String = ""
    Dim Vl_Venda As String = ""
    Dim X_Pesquisou As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    Dim X_Autoriza_Orcamento As Boolean = False
    Dim X_Avisar As Boolean = False
    Dim Nr_Segundos_Pesquisa As Long = 0
    Dim X_Somente_Nao_Autorizados As Boolean = False
    Dim X_Som_Alerta As Boolean = False
    Dim X_Finalizar_Situacao_Autorizar_Orcamento As Boolean = False
    Dim frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro
    ''' <summary>
    ''' These two filter flags start True, unlike every other Boolean flag here, which starts False.
    ''' </summary>
    Dim X_Filtrar_Filial As Boolean = True
    Dim X_Habilitar_Filtro As Boolean = True
    ''' <summary>
    ''' Each form instance gets its own list, which starts empty.
    ''' </summary>
    Dim Lista_Limite_Credito_Entidade As New List(Of Limite_Credito)
    Dim controlarLiberacaoDesconto As Boolean = False

    ''' <summary>
    ''' InitializeComponent runs first so the designer's controls exist before anything else touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
