' Partial form class that declares the form's designer controls (combo boxes, text boxes, labels,
' layout panels and a drop-down toolbar button with a menu item), plus two ADODB recordsets, two
' one-element string arrays and a service reference. The constructor builds the controls, and
' Dispose releases the designer's component container before the base form.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_ClassificacaoTributaria_IBS_CBS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses;
    ''' re-assigning a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents cmbBioDiferenca As ComboBox
    Friend WithEvents txtDataInicioVigencia As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtDataFimVigencia As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbIndicadorTributacao As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents cmbTransferenciaCredito As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents cmbDiferimento As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents cmbCreditoPresumidoIBSZFM As ComboBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents cmbAjusteCompetencia As ComboBox
    Friend WithEvents cmbEstornoCredito As ComboBox
    Friend WithEvents btnDetalhamento As ToolStripDropDownButton
    Friend WithEvents btnImportarClassificacao As ToolStripMenuItem
    Friend WithEvents txtPercentualDiferimentoIBS As TextBox
    Friend WithEvents txtPercentualDiferimentoCBS As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents FlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlCabecalho As Panel
    Friend WithEvents pnlTributoRegular As Panel
    Friend WithEvents pnlCSTRegular As Panel
    Friend WithEvents pnlClassificacaoTributariaRegular As Panel
    Friend WithEvents pnlOutros As Panel
    Friend WithEvents Label26 As Label
    Friend WithEvents labelCSTRegular As Label
    Friend WithEvents txtCSTRegular As TextBox
    Friend WithEvents labelClassificacaoTributariaRegular As Label
    Friend WithEvents txtClassificacaoTributariaRegular As TextBox
    Friend WithEvents Panel13 As Panel
    Friend WithEvents pnlDiferimento As Panel
    Friend WithEvents pnlDiferimentoIbs As Panel
    Friend WithEvents pnlDiferimentoCbs As Panel
    Friend WithEvents pnlFinal As Panel

    ''' <summary>
    ''' Each recordset object is created when the form instance is constructed, so it exists,
    ''' closed, before any code opens it.
    ''' </summary>
    Private TabelaClassificacaoTributaria As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' An upper bound of 0 gives a single-element array; storing more values needs a ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Dim at class level is Private; this field stays Nothing until something assigns it.
    ''' </summary>
    Dim _conformidadeFacilServico As Mivorio.Empresarial.Negocios.Integracoes.ConformidadeFacil.ConformidadeFacilServico

    ''' <summary>
    ''' InitializeComponent must run first, since every WithEvents control field is Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if releasing the components throws.
        Try
            ' When disposing is False, other managed objects must not be touched; components can
            ' be Nothing when no designer component needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
