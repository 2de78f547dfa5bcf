Imports System.IO

Partial Public Class frm_NotaFiscal_Entrada

    ''' <summary>
    ''' True, with a message, when purchase orders the entry takes in (TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA)
    ''' are still pending authorization (status 1 with no authorizing user), as the pending-orders screen
    ''' lists them; the entry is then not finalized.
    ''' </summary>
    Private Function ObterOrdensCompraPendentesLancamentoEntrada(ByVal codigoEntrada As Long) As Boolean
        Dim Ordens = Tabela_Recordset(Executar_Consulta("SELECT DISTINCT O.CD_ORDEM_COMPRA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA O " &
                                                        "INNER JOIN DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA V ON V.CD_ORDEM_COMPRA = O.CD_ORDEM_COMPRA " &
                                                        "WHERE V.CD_LANCAMENTO_ENTRADA = ? AND O.CD_STATUS = 1 AND O.CD_USUARIO_AUTORIZOU IS NULL " &
                                                        "ORDER BY O.CD_ORDEM_COMPRA", codigoEntrada))
        If Ordens.Rows.Count = 0 Then Return False

        MsgBoxExclamation("Lançamento possui Ordens de Compra pendentes de autorização: " &
                          String.Join(", ", Ordens.AsEnumerable().Select(Function(r) Convert.ToString(r("CD_ORDEM_COMPRA")))) & "." &
                          vbNewLine & "Autorize as Ordens de Compra antes de finalizar.")
        Return True
    End Function

    ''' <summary>True when there is nothing to report; otherwise lists the errors and returns False.</summary>
    Private Function MostrarNotificacaoErrosTransmissao(ByVal erros As List(Of String)) As Boolean
        If erros Is Nothing OrElse erros.Count = 0 Then Return True

        MsgBoxExclamation("Não é possível finalizar o lançamento:" & vbNewLine & String.Join("", erros.ConvertAll(Function(x) " - " & x & vbNewLine)))
        Return False
    End Function

    ''' <summary>The NF-e key of this entry (NR_CHAVE_NFE), empty when it has none.</summary>
    Private Function ChaveNFeLancamento() As String
        If Not IsNumeric(txt_Codigo.Text) Then Return ""
        Dim Rs = Executar_Consulta("SELECT NR_CHAVE_NFE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", CLng(txt_Codigo.Text))
        Dim Chave As String = ""
        If Not Rs.EOF AndAlso Not IsDBNull(Rs.Fields("NR_CHAVE_NFE").Value) Then Chave = Trim(Convert.ToString(Rs.Fields("NR_CHAVE_NFE").Value))
        Rs.Close()
        Return Chave
    End Function

    ''' <summary>
    ''' The entry's own NF-e signed (NFe\Assinadas\&lt;key&gt;-nfe_sign.xml) and not yet authorized
    ''' (no NFe\Distribuicao\&lt;key&gt;-procNFe.xml).
    ''' </summary>
    Private Function VerificarTransmitirModelos() As Task(Of List(Of String))
        Dim erros As New List(Of String)
        Dim Chave = ChaveNFeLancamento()
        Dim Pasta = My.Application.Info.DirectoryPath & "\NFe\"
        If Chave <> "" AndAlso File.Exists(Pasta & "Assinadas\" & Chave & "-nfe_sign.xml") AndAlso
           Not File.Exists(Pasta & "Distribuicao\" & Chave & "-procNFe.xml") Then
            erros.Add("NF-e " & Chave & " assinada e ainda não transmitida.")
        End If
        Return Task.FromResult(erros)
    End Function

    ''' <summary>
    ''' The entry's NF-e cancellation request (NFe\Canceladas\&lt;key&gt;-ped-can.xml) still without its
    ''' processed copy in NFe\Distribuicao after the pending requests were transmitted.
    ''' </summary>
    Private Function VerificarCancelamentoModelos() As Task(Of List(Of String))
        Dim erros As New List(Of String)
        Dim Chave = ChaveNFeLancamento()
        If Chave <> "" AndAlso ACBrAdmAction.CancelamentoPendente(Chave) Then
            erros.Add("Solicitação de cancelamento da NF-e " & Chave & " ainda não processada.")
        End If
        Return Task.FromResult(erros)
    End Function

End Class
