Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Banco do Brasil takes one single file with every lot (transfers, bar-code, concession and tax
    ''' payments): the 240-column remittance GerarDda writes. True once it ran; GerarDda reports its
    ''' own validation failures.
    ''' </summary>
    Private Function GerarArquivoDdaBancoDoBrasilArquivoUnico() As Boolean
        GerarDda(Nothing)
        Return True
    End Function

End Class
