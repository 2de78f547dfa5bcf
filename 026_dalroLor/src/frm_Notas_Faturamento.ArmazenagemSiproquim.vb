Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters. The note's nature is loaded into Lancamento before the storage place is asked
    ''' for, and the record is written only after the address code is known.
    ''' </summary>
    Private Sub ArmazenagemSiproquim()
        Armazenamento.ObterNaturezaNfOutraNotas(Lancamento)

        Dim armazenarNaPropriaFilial = ArmazenamentoNaPropriaFilial()
        Dim codigoEnderecoArmazenagem = ObterCodigoEnderecoArmazenagem(armazenarNaPropriaFilial)
        If codigoEnderecoArmazenagem = 0 Then Exit Sub

        Armazenamento.GravarArmazenamentoNf(Lancamento, codigoEnderecoArmazenagem, armazenarNaPropriaFilial)

    End Sub

    Private Function ArmazenamentoNaPropriaFilial() As Boolean
        Return MsgBox("Armazenamento será nessa filial?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes
    End Function

    ''' <summary>
    ''' In the own-branch case the code comes from ed_Filial. Otherwise the address search sets
    ''' Codigo_Pesquisado, which stays 0 when the search closes without a choice; then
    ''' ArmazenagemSiproquim writes nothing. CInt throws if ed_Filial is empty or non-numeric, and
    ''' the exception then leaves ArmazenagemSiproquim before anything is written.
    ''' </summary>
    Private Function ObterCodigoEnderecoArmazenagem(ByVal armazenarNaPropriaFilial As Boolean) As Integer

        If armazenarNaPropriaFilial Then
            Return CInt(ed_Filial.Text)
        Else
            frm_Chamou = Name
            Codigo_Pesquisado = 0
            Centra_Pesquisa(frm_PesqEntidades_Endereco_Entrega, "frm_Entidades_Endereco_Entrega")
            Return CInt(Codigo_Pesquisado)
        End If

    End Function

End Class
