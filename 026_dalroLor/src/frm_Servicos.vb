' Declares the controls and private state of a Windows Forms form. Each control is held in a
' Friend WithEvents field, and two private fields hold the form's own values. The ADODB and
' Materiais entities namespaces are imported so their types can be named without qualification.
' The DesignerGenerated attribute marks the class as maintained by the Windows Forms designer,
' which rewrites control declarations, so hand edits to these fields can be replaced the next time
' the designer saves.
Imports ADODB

Imports Mivorio.Empresarial.Entities.Materiais

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is Friend WithEvents, so a method in this class with a matching Handles
    ''' clause is wired to that control's events. Assigning a different instance to the field moves
    ''' those handlers to the new object and detaches them from the old one. Friend lets other code
    ''' in the same assembly reach the control directly.
    ''' </summary>
    Friend WithEvents txt_Regra_Valor_IRRF_Retido As TextBox
    Friend WithEvents Label62 As Label
    Friend WithEvents btn_Regra_Valor_INSS_Retido As Button
    Friend WithEvents txt_Regra_Valor_INSS_Retido As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents btn_Regra_Valor_ISS_Retido As Button
    Friend WithEvents txt_Regra_Valor_ISS_Retido As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents cmb_GeraComissao_Relatorios As ComboBox
    Friend WithEvents txt_Atividade As TextBox
    Friend WithEvents btn_Atividade As Button
    Friend WithEvents lbl_Atividade As Label
    ''' <summary>
    ''' The panel numbers carry no order: Panel41 is declared further down, so this sequence says
    ''' nothing about position or tab order on screen.
    ''' </summary>
    Friend WithEvents Panel84 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel27 As Panel
    Friend WithEvents Panel28 As Panel
    Friend WithEvents Panel29 As Panel
    Friend WithEvents Panel30 As Panel
    Friend WithEvents Panel31 As Panel
    Friend WithEvents Panel32 As Panel
    Friend WithEvents Panel33 As Panel
    Friend WithEvents Panel34 As Panel
    Friend WithEvents Panel35 As Panel
    Friend WithEvents Panel36 As Panel
    Friend WithEvents Panel37 As Panel
    Friend WithEvents Panel38 As Panel
    Friend WithEvents Panel39 As Panel
    Friend WithEvents Panel40 As Panel
    Friend WithEvents Panel42 As Panel
    Friend WithEvents Panel43 As Panel
    Friend WithEvents Panel44 As Panel
    Friend WithEvents Panel45 As Panel
    Friend WithEvents Panel46 As Panel
    Friend WithEvents Panel47 As Panel
    Friend WithEvents Panel48 As Panel
    Friend WithEvents Panel49 As Panel
    Friend WithEvents Panel50 As Panel
    Friend WithEvents Panel51 As Panel
    Friend WithEvents Panel52 As Panel
    Friend WithEvents txt_ContaContabilCredito As TextBox
    Friend WithEvents labelContaContabilCredito As Label
    Friend WithEvents btn_ContaContabilCredito As Button
    Friend WithEvents lbl_ContaContabilCredito As Label
    Friend WithEvents Label96 As Label
    Friend WithEvents txt_Dacon_AlPISEntrada As TextBox
    Friend WithEvents Label97 As Label
    Friend WithEvents txt_Dacon_AlCofinsEntrada As TextBox
    Friend WithEvents Panel68 As Panel
    Friend WithEvents Label66 As Label
    Friend WithEvents cmb_Afretamento As ComboBox
    Friend WithEvents cmb_SitTributariaECF As ComboBox
    Friend WithEvents Label49 As Label
    Friend WithEvents pnlValorIssRetido As Panel
    Friend WithEvents cmbValorIssRetido As ComboBox
    Friend WithEvents Label67 As Label
    ''' <summary>
    ''' Although prefixed btn, this is a ToolStripMenuItem, so its Click event comes from a menu
    ''' entry, not from a Button.
    ''' </summary>
    Friend WithEvents btnCodigoIdentificacao As ToolStripMenuItem
    ''' <summary>
    ''' This identifier contains accented letters, which Visual Basic accepts. Every Handles clause
    ''' and reference must use the same characters or the code will not compile.
    ''' </summary>
    Friend WithEvents CódigoDoServiçoNoFornecedorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel100 As Panel
    Friend WithEvents gb_Reforma_Tributaria As GroupBox
    Friend WithEvents txt_PrReducao_Compra_Governamental As TextBox
    Friend WithEvents Label69 As Label
    Friend WithEvents txt_PrAliquota_Imposto_Seletivo As TextBox
    Friend WithEvents Label142 As Label
    Friend WithEvents Panel41 As Panel
    Friend WithEvents txt_NrReferencia As TextBox
    Friend WithEvents Label68 As Label
    Friend WithEvents cmbTipoMovimentacaoBens As ComboBox
    Friend WithEvents Label173 As Label
    Friend WithEvents cmbTipoObjeto As ComboBox
    Friend WithEvents Label71 As Label
    Friend WithEvents cmbCategoriaServico As ComboBox
    Friend WithEvents Label70 As Label
    Friend WithEvents Label72 As Label

    ''' <summary>
    ''' Despite the frm prefix, this field is a String, not a form reference. It stays Nothing until
    ''' assigned, so readers must allow for Nothing as well as empty text.
    ''' </summary>
    Private frm_Detalhamento As String

    ''' <summary>
    ''' This Integer starts at 0 until it is assigned. Being Private, it can be set only from code
    ''' inside this class.
    ''' </summary>
    Private Numero_Casas_Decimais_VlVenda As Integer

End Class
