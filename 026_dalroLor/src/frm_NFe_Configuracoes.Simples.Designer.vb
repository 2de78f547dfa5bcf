' The layout of frm_NFe_Configuracoes, whose designer is not in the files: Designer_Simples builds it from the declared controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_NFe_Configuracoes

    Private Sub InitializeComponent()
        Montar_Tela(Me, "Configurações da NF-e")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmb_Recepcao_Eventos, cmbHabilitaNotaTecnica)
    End Sub

End Class
