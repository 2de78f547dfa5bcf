' Designer-side declarations for a Windows Forms form. It releases the form's component container
' when the form is disposed and declares the form's controls, including several DataGridView
' column sets. It also holds private fields for a view model, lookup and lot services, and an
' ADODB recordset.
Imports ADODB
Imports Mivorio.Empresarial.Entities.DUIMP
Imports Mivorio.Empresarial.Entities.DUIMP.DAO
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Cadastros.Entidades
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DeclaracaoImportacaoImportarView
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block means the base class is still disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not from
            ' the finalizer. The container stays Nothing when no designer components were added,
            ' so the check avoids a null dereference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, and rebinds them if a field
    ''' is reassigned.
    ''' </summary>
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtPrIcms As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents lblAlmoxarifadoNome As Label
    Friend WithEvents txtAlmoxarifado As TextBox
    Friend WithEvents lblLoteNome As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnGeraLotes As ToolStripButton
    Friend WithEvents Label8 As Label
    Friend WithEvents txtPrFcpIcms As TextBox
    ''' <summary>
    ''' These grid columns are declared individually so code can refer to a specific column by field
    ''' rather than by index or name string.
    ''' </summary>
    Friend WithEvents numeroAdicao As DataGridViewTextBoxColumn
    Friend WithEvents dadosMercadoriaPesoLiquido As DataGridViewTextBoxColumn
    Friend WithEvents iiAliquotaAdValorem As DataGridViewTextBoxColumn
    Friend WithEvents ipiAliquotaAdValorem As DataGridViewTextBoxColumn
    Friend WithEvents cofinsAliquotaAdValorem As DataGridViewTextBoxColumn
    Friend WithEvents pisPasepAliquotaAdValorem As DataGridViewTextBoxColumn
    Friend WithEvents PercentualFcpIcms As DataGridViewTextBoxColumn
    Friend WithEvents IsImportar As DataGridViewCheckBoxColumn
    Friend WithEvents numeroDI As DataGridViewTextBoxColumn
    Friend WithEvents dataRegistro As DataGridViewTextBoxColumn
    Friend WithEvents totalAdicoes As DataGridViewTextBoxColumn
    Friend WithEvents Fornecedor As DataGridViewTextBoxColumn
    Friend WithEvents ImportadorNome As DataGridViewTextBoxColumn
    Friend WithEvents ImportadorEnderecoUf As DataGridViewTextBoxColumn
    Friend WithEvents localDescargaTotalReais As DataGridViewTextBoxColumn
    Friend WithEvents isImportada As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Being a DataGridViewButtonColumn, clicks on this column arrive through the grid's cell click
    ''' events rather than as edited cell text.
    ''' </summary>
    Friend WithEvents DataDesembaraco As DataGridViewButtonColumn
    Friend WithEvents nrAdicao As DataGridViewTextBoxColumn
    Friend WithEvents Codigo As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoMercadoria As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoComplementar As DataGridViewTextBoxColumn
    Friend WithEvents UnidadeMedida As DataGridViewTextBoxColumn
    Friend WithEvents Quantidade As DataGridViewTextBoxColumn
    Friend WithEvents valorUnitario As DataGridViewTextBoxColumn
    Friend WithEvents valorTotal As DataGridViewTextBoxColumn
    Friend WithEvents Lote As DataGridViewTextBoxColumn
    Friend WithEvents Almoxarifado As DataGridViewTextBoxColumn
    Friend WithEvents lblFornecedor As Label
    Friend WithEvents txtFornecedor As TextBox
    Friend WithEvents Label11 As Label

#Region "Declarações"

    ''' <summary>
    ''' These form-level fields hold state that outlives any single event handler, so every handler
    ''' in the class shares the same instances.
    ''' </summary>
    Private viewModel As DeclaracaoImportacaoSelecaoDuimpViewModel
    Private _buscaMaterialServico As BuscaMaterialServico
    Private _entidadeServico As BuscaEntidadeServico
    Private _loteServico As LoteServico
    ''' <summary>
    ''' An ADODB Recordset is a COM object, so it stays open until closed, independent of the form's
    ''' Dispose.
    ''' </summary>
    Private recordSetPermissoes As Recordset

#End Region

#Region "Propriedades"

#End Region

End Class
