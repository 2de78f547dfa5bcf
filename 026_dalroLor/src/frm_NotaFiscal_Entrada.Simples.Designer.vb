' The layout of frm_NotaFiscal_Entrada, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_NotaFiscal_Entrada

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Notas Fiscais de Entrada")
    End Sub

End Class
