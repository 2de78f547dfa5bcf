Partial Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    Friend WithEvents label_Nacionalidade As System.Windows.Forms.Label
    Friend WithEvents txt_Nacionalidade As System.Windows.Forms.TextBox
    Friend WithEvents pnl_LOA As Panel
    Friend WithEvents label_LOA As Label
    Friend WithEvents txt_LOA As TextBox
    Friend WithEvents pnl_Porto_De_Destino As Panel
    Friend WithEvents label_Porto_De_Destino As Label
    Friend WithEvents txt_Porto_De_Destino As TextBox
    Friend WithEvents pnl_Pais_De_Destino As Panel
    Friend WithEvents label_Pais_De_Destino As Label
    Friend WithEvents txt_Pais_De_Destino As TextBox
    Friend WithEvents btn_Pais_De_Destino As Button
    Friend WithEvents lbl_Pais_De_Destino As Label
    Friend WithEvents pnl_Porto_De_Origem As Panel
    Friend WithEvents label_Porto_De_Origem As Label
    Friend WithEvents txt_Porto_De_Origem As TextBox
    Friend WithEvents pnl_Pais_De_Origem As Panel
    Friend WithEvents label_Pais_De_Orgiem As Label
    Friend WithEvents txt_Pais_De_Orgiem As TextBox
    Friend WithEvents btn_Pais_De_Orgiem As Button
    Friend WithEvents lbl_Pais_De_Orgiem As Label
    Friend WithEvents pnl_Berco As Panel
    Friend WithEvents label_Berco As Label
    Friend WithEvents txt_Berco As TextBox
    Friend WithEvents pnl_Nr_Atracacao As Panel
    Friend WithEvents label_Nr_Atracacao As Label
    Friend WithEvents txt_Nr_Atracacao As TextBox
    Friend WithEvents pnl_IMO As Panel
    Friend WithEvents label_IMO As Label
    Friend WithEvents txt_IMO As TextBox
    Friend WithEvents btn_Contato As Button
    Friend WithEvents pnl_Armador As Panel
    Friend WithEvents label_Armador As Label
    Friend WithEvents txt_Armador As TextBox
    Friend WithEvents pnl_Porto_Destino_Carga As Panel
    Friend WithEvents label_Porto_Destino_Carga As Label
    Friend WithEvents txt_Porto_Destino_Carga As TextBox
    Friend WithEvents pnl_Pais_Destino_Carga As Panel
    Friend WithEvents label_Pais_Destino_Carga As Label
    Friend WithEvents txt_Pais_Destino_Carga As TextBox
    Friend WithEvents btn_Pais_Destino_Carga As Button
    Friend WithEvents lbl_Pais_Destino_Carga As Label
    Friend WithEvents pnl_Porto_Origem_Carga As Panel
    Friend WithEvents label_Porto_Origem_Carga As Label
End Class
