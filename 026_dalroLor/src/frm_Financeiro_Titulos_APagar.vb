' Declares the fields and lifecycle of the accounts-payable title form: its designer-made
' controls, the ADODB recordsets it reads from, and the flags and saved values that shape its
' behaviour. Field initializers run first, then the constructor calls InitializeComponent to build
' the controls, and Dispose frees the component container when the form closes. The form's methods
' share the Boolean flags, the text fields and the two string arrays as state.
Imports ADODB.DataTypeEnum
Imports Mivorio.Empresarial.Bibliotecas.Enumeradores
Imports Mivorio.Empresarial.Bibliotecas.Configuracoes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.TabelasAuxiliares
Imports Mivorio.Empresarial.Repositorio
Imports dalroLor.GlobVariaveisModulo
Imports dalroLor.GlobFuncoesModulo
Imports Mivorio.Empresarial.Bibliotecas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form still releases its handle and child controls
        ' even if disposing the component container throws.
        Try
            ' disposing is False when this runs from the finalizer, where managed objects must not
            ' be touched; components stays Nothing if the designer created no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txt_VlTitulo_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents btn_RecalcularCotacaoMoeda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lay_Produto As System.Windows.Forms.Panel
    Friend WithEvents lkb_Filial As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Fornecedor As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_Cta_Gerencial As System.Windows.Forms.Panel
    Friend WithEvents txt_Cta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents lab_Cta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Cta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents lbl_Cta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents pnl_TabelaContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label

    ''' <summary>
    ''' Each form instance gets its own recordsets, created when the fields initialize, so two open
    ''' copies of the form never share a cursor.
    ''' </summary>
    Private TbTitulos_APagar As New ADODB.Recordset
    Private TbTitulos_APagar_Total As New ADODB.Recordset

    ''' <summary>
    ''' Held separately from the title recordsets so that permission rows stay available while the
    ''' title data is requeried.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Dim X_Alterou_Valores As Boolean

    Dim X_Nota_Compra As Boolean

    Dim Nr_Regime_Apuracao_Custo As Integer

    Dim X_Detalhar_Custos_Automatico As Boolean

    Dim X_Conta_Credito_Obrigatorio As Boolean
    Dim X_Conta_Debito_Obrigatorio As Boolean

    Dim X_Historico_Obrigatorio As Boolean

    Dim X_Permite_Alterar_Cabecalho_Financeiro_Baixa As Boolean

    'X_Copiar_Desdobro_Copiar_Registro - Copiar as parcelas junto com o registro a ser copiado?
    Dim X_Copiar_Desdobro_Copiar_Registro As Boolean = False

    ''' <summary>
    ''' Starts False, so installments are not generated unless this flag is later set.
    ''' </summary>
    Dim X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber As Boolean = False

    'Nr_Metodo_Recalcular_Parcelas - 0 Nao pergunta - Rateia ; 1 - Pergunta - OK para rateio; 2 - Cancela a alteracao; 3 - Não Rateia nem pergunta
    Dim nr_Metodo_Recalcular_Parcelas As String

    'abrirDesdobramentoAutomaticamente = Abrir o desdobramento automaticamente após clicar para fazer o desdobramento?
    Dim abrirDesdobramentoAutomaticamente As Boolean = False

    Dim Conta_Gerencial As New ContaGerencial

    Dim _contexto As BancoContexto

    ''' <summary>
    ''' Created as a field initializer, so it already holds "8" before InitializeComponent runs;
    ''' being Public, code outside the form can read or overwrite it.
    ''' </summary>
    Public txt_Origem As TextBox = New TextBox With {.Text = "8"} 'Origem 8-Titulos A Pagar

    ''' <summary>
    ''' Protected rather than private, so a derived form can switch this mode on.
    ''' </summary>
    Protected X_Modelo_Baixa_Titulo As Boolean = False

    ''' <summary>
    ''' Declared with upper bound 0, so each array holds one element until it is resized; the two
    ''' arrays hold current and previous data that can be compared.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' These three start as empty strings instead of Nothing, so they can be compared or
    ''' concatenated without a null check.
    ''' </summary>
    Dim contaCreditoOriginal As String = ""
    Dim contaDebitoOriginal As String = ""
    Dim tabelaContabilOriginal As String = ""

    ''' <summary>
    ''' The field initializers above have already run when this body starts, so the recordsets and
    ''' flags exist before the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
