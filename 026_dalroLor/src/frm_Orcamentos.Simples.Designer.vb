' The layout of frm_Orcamentos, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Orcamentos

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Orçamentos")
    End Sub

End Class
