Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents FatAutorizado As System.Windows.Forms.Label
    Friend WithEvents cmb_Aut_Fat As System.Windows.Forms.ComboBox
    Friend WithEvents gbxRecebimentoDiversasMoedas As System.Windows.Forms.GroupBox
    Friend WithEvents lkbMoeda As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgvCotacao As System.Windows.Forms.DataGridView
    Friend WithEvents Codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Moeda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cotação As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor_recebido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor_Convertido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_REMOVER_CONVERSAO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtValorRecebido As System.Windows.Forms.TextBox
    Friend WithEvents lblValorRecebido As System.Windows.Forms.Label
    Friend WithEvents cmbMoeda As System.Windows.Forms.ComboBox
    Friend WithEvents lblSaldoReceber As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents lblValorReceber As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ed_Status_NFE As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ed_NFE As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_NFe As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tipo_NFe As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tipo_NFe As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txt_SerieNF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod_Modelo As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SerieNF As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btn_SerieNF As System.Windows.Forms.Button
    Friend WithEvents lkb_Filial As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lkb_Cliente As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label

End Class
