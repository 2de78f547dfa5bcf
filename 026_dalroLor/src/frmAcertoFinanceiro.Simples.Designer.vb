' The layout of frmAcertoFinanceiro, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frmAcertoFinanceiro

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Acerto Financeiro")
        ' The columns the code reads from each grid.
        Colunas(dgvTitulos, _CD_ID_TITULO)
    End Sub

End Class
