' Declares the controls and per-instance state of a Windows Forms form that uses ADODB recordsets.
' Control fields are declared WithEvents so that handlers using Handles clauses bind to them.
' Field initializers run before the constructor body, so both recordsets and arrays exist before
' InitializeComponent is called. Dispose releases the designer's component container and then the
' base form.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because of WithEvents, assigning a new control to any of these fields moves its
    ''' Handles-bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_Padrao_Valor_Venda As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_DDA As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents lbContaCorrente As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmb_Utiliza_CC_Entidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_VlMinimo_Orcamentos As System.Windows.Forms.TextBox
    Friend WithEvents txt_FormaPagamentoDDA As System.Windows.Forms.TextBox
    Friend WithEvents lbFormaPagamentoDDA As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFilial As System.Windows.Forms.TextBox
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lblFilial As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cboCodigoMovimento As System.Windows.Forms.ComboBox
    Friend WithEvents txt_ContaCorrenteFluxo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DescricaoContaCorrenteFluxo As System.Windows.Forms.Label
    Friend WithEvents btnPesquisaContaCorrenteFluxo As System.Windows.Forms.Button
    Friend WithEvents lbContaCorrenteFluxo As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmbCarteiraDeposito As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCaminhoArquivoCarteiraDeposito As System.Windows.Forms.TextBox
    Friend WithEvents btnCaminhoArquivoCarteiraDeposito As System.Windows.Forms.Button
    ''' <summary>
    ''' This is a FileSystemWatcher rather than a control, declared alongside the controls so that
    ''' it can also take Handles clauses.
    ''' </summary>
    Friend WithEvents AbrirArquivoCarteiraDeposito As System.IO.FileSystemWatcher
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbExibirNoCaixa As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmb_BaixarParcelaDevolucao As System.Windows.Forms.ComboBox
    Friend WithEvents lbCodigosOcorrenciasDDA As System.Windows.Forms.Label
    Friend WithEvents txt_CodigosOcorrenciasDDA As System.Windows.Forms.TextBox
    Friend WithEvents txt_Tipo_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each form instance creates its own recordset at construction, before any connection or Open
    ''' call is made.
    ''' </summary>
    Dim TbCarteira As ADODB.Recordset = New ADODB.Recordset

    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' A bound of 0 gives a one-element array holding only index 0; storing more items needs ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String

    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Class-level fields declared with Dim are Private, like the explicit Private fields below.
    ''' </summary>
    Private exibeFiliaisPermitidas As Boolean = False

    ''' <summary>
    ''' This fixed path is the starting value and applies until code assigns another one.
    ''' </summary>
    Private diretorioRaiz As String = "C:\Mivorio"

    Private caminhoPDF As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' AndAlso skips the container when disposing is False, so that managed components are
            ' not touched during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this is in Finally, the base form still disposes even if the container's
            ' Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
