' The layout of frm_Clientes_Simplificado, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Clientes_Simplificado

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Cadastro de Clientes Simplificado")
    End Sub

End Class
