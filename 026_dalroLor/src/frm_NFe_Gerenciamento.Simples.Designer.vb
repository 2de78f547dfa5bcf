' The layout of frm_NFe_Gerenciamento, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_NFe_Gerenciamento

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Gerenciamento de NF-e")
    End Sub

End Class
