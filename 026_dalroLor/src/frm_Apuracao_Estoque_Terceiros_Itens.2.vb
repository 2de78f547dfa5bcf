Partial Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

End Class
