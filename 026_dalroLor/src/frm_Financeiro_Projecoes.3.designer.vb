Partial Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_VlTitulo As TextBox
    Friend WithEvents pnl_dtreajuste_contrato As Panel
    Friend WithEvents txt_DtReajusteContrato As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents pnl_dtinicio_contrato As Panel
    Friend WithEvents txt_DtInicioContrato As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents pnl_dtlancamento As Panel
    Friend WithEvents txt_DtLancamento As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents pnl_cabecalho As Panel
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents lbl_St_Autorizacao As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents pnl_vendedor As Panel
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents pnl_departamento As Panel
    Friend WithEvents lbl_Departamento As Label
    Friend WithEvents btn_Departamento As Button
    Friend WithEvents labelDepartamento As Label
    Friend WithEvents txt_Departamento As TextBox
    Friend WithEvents pnl_tipo As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents cmb_Tipo As ComboBox
    Friend WithEvents pnl_carteira As Panel
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents btn_Carteira As Button
End Class
