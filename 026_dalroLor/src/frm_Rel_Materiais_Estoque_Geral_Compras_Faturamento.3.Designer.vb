Partial Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
	Inherits System.Windows.Forms.Form

End Class
