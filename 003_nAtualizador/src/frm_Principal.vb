' The form keeps its designer-declared controls together with private state that the rest of the
' class shares: connection strings, one ADODB connection, version and log text, folder paths, name
' arrays and change counters. The constructor builds the control tree through InitializeComponent.
' Dispose releases the designer's component container before handing off to the base Form. Any
' other code in this partial class reads and writes these fields directly, so they act as shared
' state for the form's whole lifetime.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls are declared WithEvents, so assigning a new instance to one of these fields
    ''' moves any Handles-clause handlers in the class onto that instance. Declaring them Friend
    ''' lets other code in the same assembly reach each control.
    ''' </summary>
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents btn_Avancar As System.Windows.Forms.Button
    Friend WithEvents btn_Cancelar As System.Windows.Forms.Button
    Friend WithEvents pnl_BemVindo As System.Windows.Forms.Panel
    Friend WithEvents img_Atualizador As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_BemVindo As System.Windows.Forms.Label
    Friend WithEvents pnl_Selecao As System.Windows.Forms.Panel
    Friend WithEvents btn_Voltar As System.Windows.Forms.Button
    Friend WithEvents lst_Atualizacao As System.Windows.Forms.ListBox
    Friend WithEvents bar_Status As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Informacao As System.Windows.Forms.Label
    Friend WithEvents pnl_Arquivos As System.Windows.Forms.Panel
    Friend WithEvents lab_Tamaho_Total As System.Windows.Forms.Label
    Friend WithEvents lab_Baixado As System.Windows.Forms.Label
    Friend WithEvents lbl_Total As System.Windows.Forms.Label
    Friend WithEvents lbl_Baixado As System.Windows.Forms.Label
    Friend WithEvents lbl_Versao As System.Windows.Forms.Label
    Friend WithEvents lab_Versao_Disponivel As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Conexao As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Origem As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Caminho As System.Windows.Forms.Label
    Friend WithEvents txt_Caminho As System.Windows.Forms.TextBox
    Friend WithEvents btn_Caminho As System.Windows.Forms.Button
    Friend WithEvents lbl_DtCompilacao As System.Windows.Forms.Label
    Friend WithEvents pnl_Proxy As System.Windows.Forms.Panel
    Friend WithEvents btn_Cancela_Proxy As System.Windows.Forms.Button
    Friend WithEvents btn_Gravar As System.Windows.Forms.Button
    Friend WithEvents X_Autenticar As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Senha As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Porta As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Servidor As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents btn_Configurar As System.Windows.Forms.Button
    Friend WithEvents lbl_Percentual As System.Windows.Forms.Label
    Friend WithEvents lab_PrTransferido As System.Windows.Forms.Label
    Friend WithEvents X_Servidor_Aplicacao As System.Windows.Forms.CheckBox
    Friend WithEvents X_Relatorio_Texto As System.Windows.Forms.CheckBox
    Friend WithEvents X_Relatorio_Grafico As System.Windows.Forms.CheckBox
    Friend WithEvents X_Mivorio_Empresarial As System.Windows.Forms.CheckBox
    Friend WithEvents X_Mivorio_Empresarial_PDV As System.Windows.Forms.CheckBox
    Friend WithEvents X_Mivorio_Empresarial_Cereais As System.Windows.Forms.CheckBox
    Friend WithEvents X_Suporte As System.Windows.Forms.CheckBox
    Friend WithEvents X_SomenteDB As System.Windows.Forms.CheckBox
    Friend WithEvents X_BaseDados As System.Windows.Forms.CheckBox
    Friend WithEvents X_Proxy As System.Windows.Forms.CheckBox
    Friend WithEvents X_Versao_Completa As System.Windows.Forms.CheckBox
    Friend WithEvents btn_LogDatabase As System.Windows.Forms.Button
    Friend WithEvents btn_LogPatchDB As System.Windows.Forms.Button
    Friend WithEvents bar_Progresso As System.Windows.Forms.ProgressBar
    Friend WithEvents bar_Progresso_Tabela As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_Ultima_Versao_Atualizador As System.Windows.Forms.Button
    Friend WithEvents X_Schemas_NFE As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Avancar As System.Windows.Forms.Label
    Friend WithEvents lbl_Certifique As System.Windows.Forms.Label
    Friend WithEvents X_Schemas_CTE As System.Windows.Forms.CheckBox
    Friend WithEvents X_Schemas_NFSE As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Proxy As System.Windows.Forms.Button
    Friend WithEvents X_Mivorio_Empresarial_CTE As System.Windows.Forms.CheckBox
    Friend WithEvents X_Suporte_OnLine_CQS As System.Windows.Forms.CheckBox
    Friend WithEvents X_Rede_Local As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Ultima_Versao_Servidor_Aplicacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Versao_Atualizador As System.Windows.Forms.Label
    Friend WithEvents X_Schemas_CCe As System.Windows.Forms.CheckBox
    Friend WithEvents X_Link_Alernativo As System.Windows.Forms.CheckBox
    Friend WithEvents X_Biblioteca As System.Windows.Forms.CheckBox
    Friend WithEvents X_Schemas_MDe As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The string fields start as "" rather than Nothing. Calls such as .Length or .Trim on them
    ''' therefore succeed even before the code assigns a real value.
    ''' </summary>
    Private CnDatabase As String = ""
    Private CnServidor As String = ""
    ''' <summary>
    ''' The ADODB connection object is created when the form is constructed, but it is not opened
    ''' here. Code that uses it must open it before running any commands on it.
    ''' </summary>
    Private CnBanco_Limpa As ADODB.Connection = New ADODB.Connection
    Private User_DB As String = ""
    Private Senha_DB As String = ""
    Private Ds_Log_Database As String = ""
    Private Ds_Log_Patch_DB As String = ""
    Private Versao_DB As String = ""
    Private Versao_Patch_DB As String = ""
    Private Dt_Atual_Servidor As String = ""
    ''' <summary>
    ''' In VB a declaration such as Vetor_Tabela(0) sets the upper bound to 0, not the length. Each
    ''' of these arrays therefore starts with one slot holding Nothing. A loop from 0 to UBound
    ''' visits that slot once before anything has been stored.
    ''' </summary>
    Private Vetor_Tabela(0) As String
    Private Vetor_View(0) As String
    Private Vetor_Procedure(0) As String
    Private Vetor_View_Cryptografa(0) As String
    Private Vetor_View_Full_Text(0) As String
    Private URL As String = ""
    Private Dir_Backup As String = ""
    Private Dir_nMivorio As String = ""
    Private Dir_Versoes As String = ""
    Private Ds_Versao_Atual As String = ""
    Private Ds_Versao_Anterior_EXE_Principal As String = ""
    Private Ds_Versao_Anterior_EXE As String = ""
    Private X_Atualizador As String = ""
    ''' <summary>
    ''' X_Gerenciador and X_Relatorios are Integers and start at 0, while the similarly named
    ''' X_Atualizador is a String. Code comparing these fields must use the matching type.
    ''' </summary>
    Private X_Gerenciador As Integer
    Private X_Relatorios As Integer
    Private Endereco_Conexao As String = ""
    ''' <summary>
    ''' These counters are Long, so they are 64-bit and start at 0 for each new form instance.
    ''' </summary>
    Private Nr_Quantidade_Alteracoes_Tabelas As Long
    Private Nr_Quantidade_Alteracoes_Views As Long
    Private Erros As String = ""
    Private Senha_Secreta As String = ""

    ''' <summary>
    ''' InitializeComponent must run before any control field is used. Until it has run, the
    ''' WithEvents fields are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees that MyBase.Dispose runs even if disposing the component
        ' container throws.
        Try
            ' The container is released only when disposing is True, meaning the call came through
            ' Dispose() and not from finalization. It is also skipped when components is Nothing,
            ' which happens when no designer components were registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form call passes the same disposing flag through, so the form's own handle
            ' and child controls are released whichever path triggered disposal.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
