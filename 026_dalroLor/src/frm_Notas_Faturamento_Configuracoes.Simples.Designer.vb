' The layout of frm_Notas_Faturamento_Configuracoes, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Notas_Faturamento_Configuracoes

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Configurações do Faturamento")
    End Sub

End Class
