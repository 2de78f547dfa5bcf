Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Pdfs = Mivorio.Empresarial.IntegracaoNfseNotaFacil.PDFs
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.DataSources
Imports TalsaRo = Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio.Events
Imports Mivorio.Empresarial.Negocios.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels

Imports Mivorio.Empresarial.DAO.EstoqueProduto
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbPreCalculo As New ADODB.Recordset
    Private TbPreCalculo_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset ' Tabela de Permissões

    '' Variável que armazena o preço de Custo da Mercadoria (Foi incluida para fazer frente ao Calculo de Icms Livre'
    Private Vl_Custo_Medio As String = ""

    Private Expressao As New MSScriptControl.ScriptControl

    Private _descricaoUnidadeMedida As String = String.Empty
    Private _regraCarregada As Boolean = False
    Private _temRegraSimulador As Boolean = False
    Private _regraPrecoSugerido As String = ""
    Private _regraPrecoMinimoSugerido As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the designer components
        ' throws, so the form's own resources are always released.
        Try
            ' Components are disposed only on an explicit Dispose call, never from the finalizer,
            ' and the Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
