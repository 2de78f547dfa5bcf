' Declares the controls and private state of a designer-generated Windows Forms form. Every
' control field is Friend WithEvents, so any code in the same assembly can reach it, and methods
' of the class can bind to its events through Handles clauses. Alongside the controls there are
' two ADODB recordsets, a Boolean flag, an accounting lookup object and two string arrays. None of
' these holds data until code assigns it: object and array fields start as Nothing and the flag
' starts as False. The DesignerGenerated attribute marks the class as one maintained by the
' Windows Forms designer.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields detaches the
    ''' Handles-bound handlers from the old instance and attaches them to the new one. Because of
    ''' this, these fields should be reassigned only through the designer's initialization, not
    ''' replaced ad hoc.
    ''' </summary>
    Friend WithEvents txt_Historico_Pagamentos As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is a ToolStripDropDownButton, so it shows a drop-down of items rather than raising a
    ''' single action. Its ToolStripMenuItem siblings declared here raise their own Click events.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_DadosAdicionais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_AtualizaFicha_Tecnica As System.Windows.Forms.ComboBox
    Friend WithEvents btn_InscricaoSubstitutoTributario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo_ST_Base As System.Windows.Forms.ComboBox
    Friend WithEvents lab_URLWebService As System.Windows.Forms.Label
    Friend WithEvents txt_URLWebService As System.Windows.Forms.TextBox
    Friend WithEvents lab_Integra_WebService As System.Windows.Forms.Label
    Friend WithEvents cmb_Integra_WebService As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A plain ToolStripButton raises Click directly and has no drop-down, unlike btn_Detalhamento
    ''' above.
    ''' </summary>
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmb_Nome_Venda_Produto_EmissaoNF As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents cmb_Recepcao_NFSe As System.Windows.Forms.ComboBox
    Friend WithEvents txt_NrRenasem As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents cmb_Data_Hora_NF As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cmb_Forma_Faturamento_OS As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Regima_Apuracao_Custos As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Usar_Plano_Padrao_Integracao_Contabil As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Conta_CTB_PagamentosAVista As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_PagamentosAVista As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_PagamentosAVista As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Adiantamento_Rec As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Adiantamento_Rec As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Adiantamento_Rec As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ativa As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Empresa_Mivorio As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is an ordinary Button. Any action it triggers comes from a Click handler bound through
    ''' WithEvents.
    ''' </summary>
    Friend WithEvents btn_Testar_URL_WS As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Corrente_Devolucao As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Devolucao As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' The many numbered Panel fields are containers only. Hiding or disabling one also hides or
    ''' disables every control placed inside it.
    ''' </summary>
    Friend WithEvents pnl_Historico_Multa_Pag As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents pnl_Conta_CTB_Multa_Rec As System.Windows.Forms.Panel
    Friend WithEvents lbl_Conta_CTB_Multa_Rec As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Multa_Rec As System.Windows.Forms.TextBox
    Friend WithEvents btn_Conta_CTB_Multa_Rec As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_CTB_Multa_Rec As System.Windows.Forms.Label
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
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents pnl_Conta_CTB_Multa_Pag As System.Windows.Forms.Panel
    Friend WithEvents txt_Conta_CTB_Multa_Pag As System.Windows.Forms.TextBox
    Friend WithEvents lab_Conta_CTB_Multa_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Multa_Pag As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_CTB_Multa_Pag As System.Windows.Forms.Label
    Friend WithEvents pnl_Historico_Multa_Rec As System.Windows.Forms.Panel
    Friend WithEvents lbl_Historico_Multa_Rec As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Multa_Rec As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Multa_Rec As System.Windows.Forms.Button
    Friend WithEvents lab_Historico_Multa_Rec As System.Windows.Forms.Label
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents PanelCodigoFabricanteDfcp As System.Windows.Forms.Panel
    Friend WithEvents PanelUrlIntegracaoZen As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    ''' <summary>
    ''' From here on, declarations use short type names such as TextBox and Panel instead of fully
    ''' qualified ones. They name the same Windows Forms types only while System.Windows.Forms is in
    ''' scope for the project.
    ''' </summary>
    Friend WithEvents txtCentroCustoCMV As TextBox
    Friend WithEvents Panel28 As Panel
    Friend WithEvents txtContaCorrenteAdiantamento As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnContaCorrenteAdiantamento As Button
    Friend WithEvents lblContaCorrenteAdiantamento As Label
    Friend WithEvents pnlConfiguracaoCidasc As Panel
    Friend WithEvents gbxConfiguracaoCidasc As GroupBox
    Friend WithEvents Label71 As Label
    ''' <summary>
    ''' The password and user fields are plain TextBox controls. Whatever masking they use comes
    ''' from properties set on the control, not from this declaration.
    ''' </summary>
    Friend WithEvents txtSenhaCidasc As TextBox
    Friend WithEvents Label73 As Label
    Friend WithEvents txtUsuarioCidasc As TextBox
    Friend WithEvents Label75 As Label
    Friend WithEvents txtNrRegistroCidasc As TextBox
    Friend WithEvents cmbAmbiente As ComboBox
    Friend WithEvents lbAmbiente As Label
    ''' <summary>
    ''' Visual Basic identifiers may contain accented letters, so this name compiles as written. Any
    ''' code that refers to it must match those characters exactly.
    ''' </summary>
    Friend WithEvents AutorizaçãoDownloadXMLToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Despite its cmb prefix, this field is declared as a TextBox. Code that uses it works with
    ''' its Text property, because it has no Items list or SelectedIndex.
    ''' </summary>
    Friend WithEvents cmbCodigoFabricanteDfpc As TextBox
    Friend WithEvents lab_Codigo_Fabricante_Dfpc As Label
    Friend WithEvents txt_UrlIntegracaoZen As TextBox
    Friend WithEvents Label72 As Label
    Friend WithEvents btn_TestarUrlIntegracaoZen As Button
    Friend WithEvents Label74 As Label
    Friend WithEvents PanelHistoricoVariacaoPassiva As Panel
    Friend WithEvents txtHistoricoVariacaoPassiva As TextBox
    Friend WithEvents Label76 As Label
    Friend WithEvents btnHistoricoVariacaoPassiva As Button
    Friend WithEvents lblHistoricoVariacaoPassiva As Label
    Friend WithEvents PanelHistoricoVariacaoAtiva As Panel
    Friend WithEvents txtHistoricoVariacaoAtiva As TextBox
    Friend WithEvents LabelHistoricoVariacaoAtiva As Label
    Friend WithEvents btnHistoricoVariacaoAtiva As Button
    Friend WithEvents lblHistoricoVariacaoAtiva As Label
    Friend WithEvents LocalDeRetiradaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel41 As Panel
    Friend WithEvents cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca As ComboBox
    Friend WithEvents Label77 As Label
    Friend WithEvents pnl_ConfiguracaoSigaV2 As Panel
    Friend WithEvents gbx_ConfiguracaoSigaV2 As GroupBox
    Friend WithEvents cmb_AmbienteConfiguracaoSigaV2 As ComboBox
    Friend WithEvents lb_AmbienteConfiguracaoSigaV2 As Label
    Friend WithEvents lb_SenhaConfiguracaoSigaV2 As Label
    Friend WithEvents txt_SenhaConfiguracaoSigaV2 As TextBox
    Friend WithEvents lb_UsuarioConfiguracaoSigaV2 As Label
    Friend WithEvents txt_UsuarioConfiguracaoSigaV2 As TextBox

    ''' <summary>
    ''' These are ADODB Recordset fields, and they stay Nothing until a Recordset is created and
    ''' opened. Reading Fields from a closed recordset raises an error, and the COM connection stays
    ''' in use until Close is called.
    ''' </summary>
    Private TbFilial As Recordset
    ''' <summary>
    ''' This field is not declared WithEvents, so no recordset events reach the form. Any navigation
    ''' through it has to be driven explicitly by the form's own code.
    ''' </summary>
    Private TbPermissoes As Recordset

    ''' <summary>
    ''' The flag starts as False and stays False until code sets it.
    ''' </summary>
    Private X_Gerar_Multa_Separado As Boolean

    ''' <summary>
    ''' A class-level Dim is Private. The type Contabilidade.BuscaContabilidade resolves through the
    ''' Mivorio.Empresarial.Repositorio import at the top of the file. The field is Nothing until
    ''' assigned, so calling a member on it before that raises NullReferenceException.
    ''' </summary>
    Dim _contabilidadeRepositorio As Contabilidade.BuscaContabilidade

    ''' <summary>
    ''' An array declared with no bounds is Nothing, not empty. Reading .Length or indexing it
    ''' before a ReDim or an assignment throws, and UBound on it throws as well.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    ''' <summary>
    ''' This has the same element type as Vetor_Dados_Atual, but the two arrays are allocated
    ''' separately. Assigning one to the other copies only the reference, so later changes through
    ''' either name affect both.
    ''' </summary>
    Dim Vetor_Dados_Anterior() As String

End Class
