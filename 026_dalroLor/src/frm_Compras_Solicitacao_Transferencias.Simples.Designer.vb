' The layout of frm_Compras_Solicitacao_Transferencias, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Compras_Solicitacao_Transferencias

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Solicitação de Transferências")
    End Sub

End Class
