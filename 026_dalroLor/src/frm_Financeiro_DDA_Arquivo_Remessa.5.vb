' Builds the DDA remittance file for the bank that ServicosDda reports, after the user confirms.
' Safra goes through a ProcessarDda object fed from the titles grid, Banco do Brasil uses its own
' single-file routine, and any other bank returns False before the prompt.
Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Public Function GerarDdaLayout400() As Boolean

        Dim processar As ProcessarDda
        Dim numeroBanco As String = ServicosDda.ServicosDda.ObterNumeroBanco()

        Select Case numeroBanco
            Case NumerosBancos.Safra
                processar = New Safra400(CInt(txt_Carteira.Text))

            ' This empty case leaves the Select without returning, so Banco do Brasil passes with
            ' processar still Nothing, which its branch below never uses.
            Case NumerosBancos.BancoDoBrasil
            Case Else
                Return False

        End Select

        ' Answering No returns True, so a cancel is not reported as a failure.
        If MsgBox("Confirma Geração do Arquivo Remessa?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Return True

        Select Case numeroBanco
            Case NumerosBancos.BancoDoBrasil

                Return GerarArquivoDdaBancoDoBrasilArquivoUnico()

            Case Else

                Dim ok As Boolean = processar.GerarDda(processar.ObterTextoRemessa(dgv_Titulos), txt_Caminho_Arquivo.Text)

                If ok Then
                    ' Runs only after a successful write, so a failed file never advances the
                    ' remittance number.
                    AtualizarNumeroUltimaRemessa(CInt(numeroBanco))
                    ValidarItensGerados()
                    dgv_Titulos.EndEdit()
                End If

                Return ok

        End Select

    End Function

End Class
