' Holds the designer-side part of a Windows Forms class, declaring its toolbar, panels, text
' boxes, labels, buttons and a checkbox as WithEvents fields so handlers can bind to them with
' Handles clauses. Private fields keep a permissions recordset, data arrays, database context and
' repositories, and three Byte mode constants. Dispose releases the designer's component container
' before the base form disposes.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmClientesRapido
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents pnlTipoDocumentoViajante As Panel
    Friend WithEvents txtTipoDocumentoViajante As TextBox
    Friend WithEvents btnTipoDocumentoViajante As Button
    Friend WithEvents lblTipoDocumentoViajante As Label
    Friend WithEvents Label164 As Label
    Friend WithEvents txtFilial As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlIE As Panel
    Friend WithEvents txtIE As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnValidar As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents pnlFilial As Panel
    Friend WithEvents pnlCpfCnpj As Panel
    Friend WithEvents pnlNomeFantasia As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents cbEstrangeiro As CheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents txtClassificacao As TextBox
    Friend WithEvents pnlDDD As Panel
    Friend WithEvents txtDDD As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txtTelefone As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnBuscarCep As Button

    Private _tbPermissoes As Recordset
    Private _codigoAtual As Object
    ''' <summary>
    ''' All four share the trailing As String, but only the two names with parentheses are String
    ''' arrays; _cep and _dsUf are single Strings.
    ''' </summary>
    Private _VetorDadosAtual(), _VetorDadosAnterior(), _cep, _dsUf As String

    Private _estrangeria As Boolean
    Private _estrangeiro As Boolean

    ''' <summary>
    ''' Public, so code outside the form can read or set this value directly.
    ''' </summary>
    Public _codigoCliente As Integer

    Private _contexto As BancoContexto
    Private _repositorioFaturamento As FaturamentoRepositorio

    Private _configuracaoFaturamento As FaturamentoConfiguracao
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _cpfCnpj As String

    ''' <summary>
    ''' The three constants hold the distinct values 1, 2 and 3, so a mode can be tested by its name
    ''' instead of a bare number.
    ''' </summary>
    Private Const _AdicionarRegistro As Byte = 1
    Private Const _AlterarRegistro As Byte = 2
    Private Const _LocalizarRegistro As Byte = 3

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' The Nothing check skips the container when none was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
