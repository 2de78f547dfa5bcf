''' <summary>
''' Entry-invoice conferences (SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA) over the shared search
''' screen, listed by code or by supplier: frm_NotaFiscal_Entrada_Conferencia reads the chosen
''' CD_CONFERENCIA from Codigo_Pesquisado and loads it.
''' </summary>
Public Class frm_PesqNotaFiscal_Entrada_Conferencia
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Conferências de Notas Fiscais de Entrada", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "CD_CONFERENCIA", "DS_FORNECEDOR", "Codigo")
    End Sub
End Class
