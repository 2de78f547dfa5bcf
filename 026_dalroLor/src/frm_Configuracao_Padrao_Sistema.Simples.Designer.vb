' The layout of frm_Configuracao_Padrao_Sistema, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Configuracao_Padrao_Sistema

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Configurações Padrão do Sistema")
    End Sub

End Class
