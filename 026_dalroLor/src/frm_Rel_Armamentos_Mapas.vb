' Designer-managed half of a Windows Forms report form: it disposes the form's component
' container, declares the controls as event-bound fields, and sets up form-level state and
' repository objects that exist from construction.
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Web.WebView2.WinForms
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Estoque
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Comum
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Comum
Imports Mivorio.Empresarial.Repositorio.Configuracoes
Imports Mivorio.Empresarial.Utilitarios


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As System.Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal; components stays Nothing when
            ' nothing needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents txtEntidade As System.Windows.Forms.TextBox
    Friend WithEvents lblEntidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cbMetodoControleNumeroSerie As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtCalibre As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents lblCalibre As Label
    Friend WithEvents Label8 As Label

    ''' <summary>
    ''' An ADODB Recordset is created for every form instance.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset
    Dim Ds_Nome_Relatorio As String = ""
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form.
    ''' </summary>
    Public Shared geraCustos As Integer = 0
    ''' <summary>
    ''' Field initializers like these run before the constructor body, so both repositories exist
    ''' before InitializeComponent.
    ''' </summary>
    Dim _entidadeRepositorio As New Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio
    Dim _filialRepositorio As New Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Left as Nothing until something assigns it.
    ''' </summary>
    Dim _repositorioBase As IRepositorioBase
    Dim layout As String
    Dim tipoRelatorio As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
