' Declares the controls of a Windows Forms form: combo boxes, text boxes, labels, a button, a
' group box and panels, plus private fields for a recordset, a byte flag, two string arrays and a
' Boolean.
Imports System.ComponentModel
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler with a matching Handles clause attach when a control is assigned
    ''' to one of these fields, and move to the new control if the field is reassigned.
    ''' </summary>
    Friend WithEvents cmbPermiteSelecaoDeContaCorrenteAdiantamento As ComboBox
    Friend WithEvents Label106 As Label
    Friend WithEvents Label107 As Label
    Friend WithEvents cmbBuscarContaContabilContasAPagar As ComboBox
    Friend WithEvents Label108 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents cmbDescontarRetencoesTotalDesdobramentoCusto As ComboBox
    Friend WithEvents Label110 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtContaEmailCobranca As TextBox
    Friend WithEvents btnContaEmailCobranca As Button
    Friend WithEvents Label115 As Label
    Friend WithEvents Label116 As Label
    Friend WithEvents txtDiasVencimentoCartaCobranca As TextBox
    Friend WithEvents lblNomeContaEmailCobranca As Label
    Friend WithEvents pnl_DadosGerais As Panel
    Friend WithEvents pnl_DadosBaixaTitulosReceber As Panel
    Friend WithEvents pnl_DadosBaixaTitulosPagar As Panel
    Friend WithEvents pnl_DadosGeraisAdicional As Panel
    Friend WithEvents pnl_DadosDesdobramentoCustos As Panel
    Friend WithEvents pnl_DadosTef As Panel
    Friend WithEvents pnl_DadosCheques As Panel
    Friend WithEvents pnl_DadosDiasMedioAtrasoCalculoRiscoVendas As Panel
    Friend WithEvents pnl_DadosCartaCobranca As Panel
    Friend WithEvents pnl_DadosConfiguracaoAcertoCooperados As Panel
    Friend WithEvents lb_GravarBancoPdfBoletoPendente As Label
    Friend WithEvents cmbGravarBancoPdfBoletoPendente As ComboBox
    Friend WithEvents lb_ObservacaoGravarBancoPdfBoletoPendente As Label

    ''' <summary>
    ''' Dim at class level makes these fields Private; the recordset stays Nothing until assigned.
    ''' </summary>
    Dim TbUsuarios_Teclas As ADODB.Recordset
    Dim Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' Both arrays have no bounds, so they are Nothing until assigned or ReDim'd, and indexing them
    ''' earlier throws.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String
    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean

End Class
