' The layout of frm_Ordem_Servico, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Ordem_Servico

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Ordem de Serviço")
    End Sub

End Class
