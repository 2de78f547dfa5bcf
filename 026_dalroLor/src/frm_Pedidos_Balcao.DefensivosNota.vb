Partial Public Class frm_Pedidos_Balcao

    ''' <summary>
    ''' Links the pesticide prescriptions given for order CodigoPedido (TBL_DEFENSIVOS_AGRICOLAS,
    ''' CD_LANCAMENTO_PEDIDO) to the note generated from it: the sales note (CD_LANCAMENTO_NOTA), or the
    ''' other-operations note (CD_LANCAMENTO_OUTRAS) when OutrasNotas. The prescription stays linked to
    ''' the order as well, as the agricultural-data screens of the order and of the notes read it. A code
    ''' that is not a number (no order imported) links nothing.
    ''' </summary>
    Private Sub GerarDefensivosNota(ByVal CodigoNota As Object, ByVal CodigoPedido As Object, ByVal OutrasNotas As Boolean)
        Try
            If Not IsNumeric(CodigoNota) OrElse Not IsNumeric(CodigoPedido) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Vinculando Receituários Agronômicos à Nota."
            Application.DoEvents()
            Executar_Consulta("UPDATE DBO.TBL_DEFENSIVOS_AGRICOLAS SET " & If(OutrasNotas, "CD_LANCAMENTO_OUTRAS", "CD_LANCAMENTO_NOTA") & " = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() " &
                              "WHERE CD_LANCAMENTO_PEDIDO = ?",
                              CLng(CodigoNota), CLng(Codigo_Usuario), CLng(CodigoPedido))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
