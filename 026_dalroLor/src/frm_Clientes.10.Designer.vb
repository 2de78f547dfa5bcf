Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Endereco_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txt_Numero_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txt_Letra_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_CxPostal_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txt_Complemento_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txt_Bairro_Cobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents lkb_EnderecoCobranca As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Contatos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_LimitesCreditoMovimentacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DadosAdicionais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txt_Email_Ordem_Compra As System.Windows.Forms.TextBox
    Friend WithEvents btn_AnaliseDeCredito As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Agenda As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_HistoricoResumido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Vendedores_Clientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_ClassificarEntidade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_DDD_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_DDD_Fax As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_CondicoesEspeciaisDeVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Adiantamentos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_CadastroDoCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_FichaCadastral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Serasa As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Serasa_Consulta_Sintese_Empresarial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents txt_NrRegistro_Junta As System.Windows.Forms.TextBox

End Class
