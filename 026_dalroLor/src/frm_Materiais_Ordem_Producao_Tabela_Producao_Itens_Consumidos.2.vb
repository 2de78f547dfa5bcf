Partial Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

End Class
