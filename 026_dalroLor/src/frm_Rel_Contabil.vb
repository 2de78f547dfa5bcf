' Declares the controls and private state of an accounting report form whose filter inputs are
' laid out as panels, text boxes, lookup buttons, labels, combo boxes and a checked list. Because
' the class is Partial, these declarations merge at compile time with the rest of
' frm_Rel_Contabil, and the WithEvents modifier lets any method of that class attach to a
' control's events through a Handles clause.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.ContratoComAssociadoBll
Imports Mivorio.Empresarial.Bibliotecas.Enumeradores
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Conectores
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI.Comuns
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Bibliotecas.NotificacaoCentroNegocioComissaoDiferente

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope exposes each control to other code in the same assembly, not only to this form.
    ''' </summary>
    Friend WithEvents txt_Conta_Debito As TextBox
    Friend WithEvents lbl_Historico As Label
    Friend WithEvents btn_Historico As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_Historico As TextBox
    ''' <summary>
    ''' A Panel is a container, so hiding, disabling or moving it affects every control placed
    ''' inside it at once.
    ''' </summary>
    Friend WithEvents pnl_Veiculo As Panel
    Friend WithEvents txt_Veiculo As TextBox
    Friend WithEvents lab_Veiculo As Label
    Friend WithEvents btn_Veiculo As Button
    Friend WithEvents lbl_Veiculo As Label
    Friend WithEvents pnl_Gerar_Movimento_Conta_Sintetica As Panel
    Friend WithEvents cmb_Gerar_Movimento_Conta_Sintetica As ComboBox
    Friend WithEvents lab_Gerar_Movimento_Conta_Sintetica As Label
    Friend WithEvents pnl_Origem As Panel
    ''' <summary>
    ''' Unlike the single-choice combo boxes, a CheckedListBox lets several entries be ticked at the
    ''' same time, so its checked items form a set rather than one value.
    ''' </summary>
    Friend WithEvents ckd_Origem As CheckedListBox
    Friend WithEvents Label5 As Label
    Friend WithEvents pnl_Exibir_Somente_Contas_Gerenciais_Analiticas As Panel
    Friend WithEvents cmb_Exibir_Somente_Contas_Gerenciais_Analiticas As ComboBox
    Friend WithEvents lab_Exibir_Somente_Contas_Gerenciais_Analiticas As Label
    Friend WithEvents pnl_Obra As Panel
    Friend WithEvents txt_Obra As TextBox
    Friend WithEvents btn_Obra As Button
    Friend WithEvents lbl_Obra As Label
    Friend WithEvents lab_Obra As Label
    Friend WithEvents pnl_Exibir_Somente_Centros_Custo_Analiticas As Panel
    Friend WithEvents cmb_Exibir_Somente_Centros_Custo_Analiticas As ComboBox
    Friend WithEvents lab_Exibir_Somente_Centros_Custo_Analiticas As Label
    Friend WithEvents pnl_DespesaDRE As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_DespesaDRE As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_SerieNF As TextBox
    Friend WithEvents lbl_SerieNF As Label
    Friend WithEvents btn_SerieNF As Button
    Friend WithEvents txt_Colaborador As TextBox
    Friend WithEvents lbl_Colaborador As Label
    Friend WithEvents btn_Colaborador As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmbMetodoAnalise As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents pnlTipoDataDre As Panel
    Friend WithEvents cmbTipoDataDre As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbPeriodo As ComboBox
    Friend WithEvents labPeriodo As Label

    ''' <summary>
    ''' Declared with Dim at class level, these fields are private to the form and start at their
    ''' type defaults: Nothing for the Recordset and the String, False for the Booleans, zero for
    ''' the numbers.
    ''' </summary>
    Dim TbPermissoes As Recordset

    Dim X_Custos_Parcelas As Boolean
    Dim Ds_Nome_Relatorio As String
    ''' <summary>
    ''' As a Byte this field only holds whole values from 0 to 255; assigning anything outside that
    ''' range raises an overflow exception.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim Nr_Regime_Apuracao_Custo As Integer

    Dim validarFiliaisCarteiraPagamento As Boolean

End Class
