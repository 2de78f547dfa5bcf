' A Windows Forms form class that holds its designer controls, a BancoContexto, three service
' objects, two public status values and an ADODB recordset; the constructor builds the controls,
' and Dispose releases the component container before the base form.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Entities

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.DCe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_DCe
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDCeVizualizarXml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As Label

    Private _contexto As BancoContexto
    Private _faturamentoRepositorio As BuscaFaturamentoServico
    Private _dceComunicacaoServico As DCeComunicacaoServico
    Private _entidadeSerivco As BuscaEntidadeServico

    ''' <summary>
    ''' Both status fields start at the enum value zero and, being Public, can be set from outside
    ''' the form.
    ''' </summary>
    Public _statusLancamento As EStatusLancamento = 0
    Public _statusDce As EStatusNfe = 0

    ''' <summary>
    ''' Field initializers run when the instance is constructed, before InitializeComponent.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is released only on an explicit Dispose call, where
            ' disposing is True, and only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
