Partial Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Tipo_Item As System.Windows.Forms.TextBox
    Friend WithEvents lab_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Item As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents lab_PrEntrega As System.Windows.Forms.Label
    Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
    Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
    Friend WithEvents cmb_Filtrar_Lancamentos As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Filtrar_Lancamentos As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents lab_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Ocultar_Sem_Movimento As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Ocultar_Sem_Movimento As System.Windows.Forms.Label
    Friend WithEvents lbl_Usuario As System.Windows.Forms.Label
    Friend WithEvents btn_Usuario As System.Windows.Forms.Button
    Friend WithEvents lab_Usuario As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents txt_Comprador As System.Windows.Forms.TextBox
    Friend WithEvents lab_Comprador As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Abrir_Programa As System.Windows.Forms.ToolStripButton
#Disable Warning IDE1006
    Friend WithEvents cmb_Opcoes_Solicitacao_TRF As Windows.Forms.ComboBox
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents lab_Opcoes_Solicitacao_TRF As Windows.Forms.Label
#Enable Warning IDE1006
    Friend WithEvents lbl_Tipo_Entidade As Windows.Forms.Label
    Friend WithEvents btn_Tipo_Entidade As Windows.Forms.Button
    Friend WithEvents lab_Tipo_Entidade As Windows.Forms.Label
    Friend WithEvents txt_Tipo_Entidade As Windows.Forms.TextBox
#Disable Warning IDE1006
    Friend WithEvents pnl_Cabecalho As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Ocultar_Sem_Movimento As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Opcoes_Solicitacao_TRF As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Filtrar_Lancamentos As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Comprador As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_CFOP As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Usuario As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Conta_Gerencial As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Centro_Custo As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_PrEntrega As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Tipo_Item As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Status As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Marca As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Lote As Windows.Forms.Panel
#Enable Warning IDE1006
#Disable Warning IDE1006
    Friend WithEvents pnl_Localizacao_Estoque_Cadastro As Windows.Forms.Panel
#Enable Warning IDE1006
End Class
