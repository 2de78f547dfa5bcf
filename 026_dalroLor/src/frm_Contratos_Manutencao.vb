' Declares the fields of a Windows Forms form: lookup rows of label, button and text box, combo
' boxes, a group box with a button, the columns of a grid, and one OLE DB data adapter. Every
' control field is declared WithEvents, so event handlers can bind to it with Handles clauses and
' stay attached when the field is reassigned. The DesignerGenerated attribute marks the class as
' Windows Forms designer output. Three of the four regions are empty; only the data adapter region
' holds a member.
Imports Mivorio.Empresarial.Dominio.Entidades.TimeSheet
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entidades
Imports nMivorio.Feed3.Entidades
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Bibliotecas
Imports dalroLor_DDA.Modelos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for components created through the designer pattern, so they can be disposed
    ''' together with the form; it is Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents txtCarteira As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_FormaPagamento As System.Windows.Forms.Label
    ''' <summary>
    ''' The payment-form lookup follows a caption label, button and text box pattern that the
    ''' entity-origin, entity-group and service lookups below repeat.
    ''' </summary>
    Friend WithEvents btnFormaPagamento As System.Windows.Forms.Button
    Friend WithEvents txtFormaPagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_OrigemEntidade As System.Windows.Forms.Label
    Friend WithEvents btnOrigemEntidade As System.Windows.Forms.Button
    Friend WithEvents txtOrigemEntidade As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_GrupoEntidade As System.Windows.Forms.Label
    Friend WithEvents btnGrupoEntidade As System.Windows.Forms.Button
    Friend WithEvents txtGrupoEntidade As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Servico As System.Windows.Forms.Label
    ''' <summary>
    ''' The service lookup uses underscore names (lbl_Servico, btn_Servico, txt_Servico), unlike the
    ''' other three lookups, so searches by naming pattern need both spellings.
    ''' </summary>
    Friend WithEvents btn_Servico As System.Windows.Forms.Button
    Friend WithEvents txt_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbRenovarContrato As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRenovacaoContratos As System.Windows.Forms.Button
    Friend WithEvents cmbPeriodoAtualizacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPeriodoAtualizacao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDataFixa As System.Windows.Forms.TextBox
    ''' <summary>
    ''' X_ATUALIZAR is the only checkbox column; all 18 columns after it are text box columns.
    ''' </summary>
    Friend WithEvents X_ATUALIZAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTRATO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CONTRATO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The current value, adjustment index and updated value columns sit side by side, like the
    ''' plain and updated adjustment-year columns further down.
    ''' </summary>
    Friend WithEvents VL_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_INDICE_REAJUSTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SERVICO_ATUALIZADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MES_REAJUSTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ANO_REAJUSTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ANO_REAJUSTE_ATUALIZADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ATUALIZACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_INICIAL_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_FINAL_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_SERVICO_FIXO As System.Windows.Forms.DataGridViewTextBoxColumn

#Region " Componentes do Sistema "

#End Region

#Region " Variaveis de DataAdapter e DataSet "

    ''' <summary>
    ''' Dim at class level makes a Private field. Unlike the controls it is not WithEvents, so its
    ''' events cannot be handled through Handles clauses.
    ''' </summary>
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

#End Region

#Region " Variáveis de controle "

#End Region

#Region " Variaveis Globais "

#End Region

End Class
