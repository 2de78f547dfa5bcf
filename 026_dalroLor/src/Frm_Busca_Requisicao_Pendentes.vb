' Holds the form's private state, which starts as empty strings, False and zero, and handles its
' construction and disposal, with InitializeComponent building the controls.
Imports System.ComponentModel
Imports System.Deployment.Internal.CodeSigning
Imports System.Threading
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Busca_Requisicao_Pendentes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Aliquota_ICMS As String = ""
    Private Aliquota_IPI As String = ""
    Private Vl_Venda As String = ""

    Private X_Pesquisou As Boolean = False
    Private X_Exibir_Pendecia_Financeira As Boolean = False
    Private X_Autoriza_Orcamento As Boolean = False
    Private X_Avisar As Boolean = False

    Private Nr_Segundos_Pesquisa As Long = 0
    Private X_Somente_Nao_Autorizados As Boolean = False
    Private X_Som_Alerta As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing is True) and only
            ' when the designer created one, so a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
