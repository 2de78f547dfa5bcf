Namespace ServicosDda

    ''' <summary>
    ''' The services the DDA remittance screen asks about the remittance being generated.
    ''' </summary>
    Public Class ServicosDda

        ''' <summary>
        ''' The COMPE number of the bank the remittance goes to: the bank of the current account
        ''' typed on the DDA remittance screen, else the bank of its wallet's DDA account.
        ''' </summary>
        Public Shared Function ObterNumeroBanco() As String
            Return frm_Financeiro_DDA_Arquivo_Remessa.ObterNumeroBancoDda()
        End Function

    End Class

End Namespace
