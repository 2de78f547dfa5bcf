Partial Public Class frm_Ordem_Servico_Simplificado

    ''' <summary>
    ''' The complementary data of the other-operations note generated from the service order
    ''' (entry or return note): the automatic complements of the note's nature, as
    ''' frm_Outras_Notas generates them (Gera_Complementar_Notas_Saidas_Automatico, origin NFO).
    ''' </summary>
    Private Sub gerarComplementoNf(ByVal Cod_Nota As Integer, ByVal Cod_Ordem As Integer, Optional ByVal X_Devolucao As Boolean = False)
        Gera_Complementar_Notas_Saidas_Automatico(Me, Cod_Nota, "NFO", 0)
    End Sub

End Class
