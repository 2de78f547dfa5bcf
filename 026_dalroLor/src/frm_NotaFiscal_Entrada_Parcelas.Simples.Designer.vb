' The layout of frm_NotaFiscal_Entrada_Parcelas, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_NotaFiscal_Entrada_Parcelas

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Parcelas da Nota Fiscal de Entrada")
    End Sub

End Class
