Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents txt_DtRegistro_Junta As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_CarteirasAutorizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_FormasDePagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Serasa_Consulta_Pendencias As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Enderecos_Entrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Servicos_Autorizados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Dados_Padroes_Empresa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_DtAbertura As System.Windows.Forms.TextBox
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents btn_Dependentes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Localicacao_Mapa_OnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Comentarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Equipamentos_Autorizados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_SRF As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Importar_Cadastro_Receita_Federal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Importar_Cadastro_Sefaz_RS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_DtAbertura As System.Windows.Forms.Panel
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents btn_Pessoas_Autorizadas_Crediario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Tabela_Preco_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Tabelas_Frete_PedidoWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Produtos_Autorizados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento_Receita_Otica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel17 As System.Windows.Forms.Panel

End Class
