Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ' Banks whose remittance is another bank's layout: the file goes to the correspondent bank, or the
    ' bank takes the layout of the generator named, with its own code and name in the header.

    ''' <summary>Sicoob through Banco do Brasil: BB's 240-column remittance.</summary>
    Private Sub Gera_Arquivo_Sicoob_Correspondente_BB_240()
        Call Gera_Arquivo_BB_240()
    End Sub

    ''' <summary>Sicoob through HSBC: HSBC's remittance.</summary>
    Private Sub Gera_Arquivo_Sicoob_Correspondente_HSBC()
        Call Gera_Arquivo_HSBC()
    End Sub

    ''' <summary>Daycoval through Bradesco: Bradesco's 400-column remittance.</summary>
    Private Sub Gera_Arquivo_Daycoval_Correspondente_Bradesco()
        Call Gera_Arquivo_Bradesco()
    End Sub

    ''' <summary>BluCredi, a Sicoob cooperative, through Bradesco: the Sicoob-through-Bradesco remittance.</summary>
    Private Sub Gera_Arquivo_BluCredi_Sicoob_Correspondente_Bradesco()
        Call Gera_Arquivo_Sicoob_Correspondente_Bradesco()
    End Sub

    ''' <summary>Uniprime (084): Bradesco's 400-column layout.</summary>
    Private Sub GerarArquivoUniprime()
        Call Gera_Arquivo_Bradesco("084", "UNIPRIME")
    End Sub

    ''' <summary>JPMorgan (376): Bradesco's 400-column layout.</summary>
    Private Sub GerarArquivoJPMorgan()
        Call Gera_Arquivo_Bradesco("376", "JPMORGAN")
    End Sub

    ''' <summary>Banco Inter (077), 400 columns: Bradesco's layout.</summary>
    Private Sub GerarArquivoInter400()
        Call Gera_Arquivo_Bradesco("077", "BANCO INTER")
    End Sub

End Class
