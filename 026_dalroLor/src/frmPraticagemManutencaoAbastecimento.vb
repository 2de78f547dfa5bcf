''' <summary>
''' The pilot boats' fuelings (TBL_PRATICAGEM_MANUTENCAO_ABASTECIMENTO): the boat, the date, the
''' quantity, the hour meter and the stock requisition the fueling came with (CD_REQUISICAO, which
''' frm_Requisicao refuses to change).
''' </summary>
Public Class frmPraticagemManutencaoAbastecimento
    Inherits Cadastro_Tabela

    Friend WithEvents txtLancha As New TextBox With {.Name = "txtLancha", .Width = 90}
    Friend WithEvents txtData As New TextBox With {.Name = "txtData", .Width = 140}
    Friend WithEvents txtQuantidade As New TextBox With {.Name = "txtQuantidade", .Width = 110}
    Friend WithEvents txtHorimetro As New TextBox With {.Name = "txtHorimetro", .Width = 110}
    Friend WithEvents txtRequisicao As New TextBox With {.Name = "txtRequisicao", .Width = 90}

    Public Sub New()
        MyBase.New("Abastecimento de Lanchas", "TBL_PRATICAGEM_MANUTENCAO_ABASTECIMENTO", "CD_ABASTECIMENTO", "")
        Campo("Lancha", "CD_PRATICAGEM_LANCHA", txtLancha)
        Campo("Data", "DT_ABASTECIMENTO", txtData)
        Campo("Quantidade", "NR_QUANTIDADE", txtQuantidade)
        Campo("Horímetro", "VL_HORIMETRO", txtHorimetro)
        Campo("Requisição", "CD_REQUISICAO", txtRequisicao)
    End Sub
End Class
