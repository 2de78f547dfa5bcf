Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The bank of the remittance: by the current account when one is typed, else by the wallet.
    ''' Empty when neither is typed.
    ''' </summary>
    Friend Function ObterNumeroBancoDda() As String
        If IsNumeric(txtContaCorrente.Text) Then Return ObterNumeroBacenPorContaCorrente()
        If IsNumeric(txt_Carteira.Text) Then Return ObterNumeroBacenPorCarteira()
        Return ""
    End Function

    ''' <summary>
    ''' A DDA remittance is made for a wallet or for a current account: one of the two is required.
    ''' </summary>
    Private Sub ValidarCampoCarteiraEContaCorrente()
        Dim mensagem As String = If(IsNumeric(txt_Carteira.Text) OrElse IsNumeric(txtContaCorrente.Text), "", "Informe a Carteira ou a Conta Corrente do DDA.")
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, mensagem, ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrente, mensagem, ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Advances the last DDA remittance number (NR_REMESSA_DDA) of the account the file was made
    ''' for: the typed account, else the wallet's DDA account.
    ''' </summary>
    Private Sub AtualizarNumeroUltimaRemessa(ByVal numeroBanco As Integer)
        Dim codigoConta As Long = ToLong(txtContaCorrente.Text, 0)
        If codigoConta = 0 AndAlso IsNumeric(txt_Carteira.Text) Then
            codigoConta = retornarValorConsulta(Of Long)("SELECT CD_CONTA_CORRENTE_DDA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text), 0, False)
        End If
        If codigoConta = 0 Then Exit Sub
        Dim cmd As New ADODB.Command With {.ActiveConnection = CnBanco, .CommandType = ADODB.CommandTypeEnum.adCmdText,
                                           .CommandText = "UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE SET NR_REMESSA_DDA = ISNULL(NR_REMESSA_DDA, 0) + 1 WHERE CD_CONTA_CORRENTE = ?"}
        cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(codigoConta)))
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' Once the file is written, the titles ticked in it are marked as sent to DDA and the grid is
    ''' reloaded.
    ''' </summary>
    Private Sub ValidarItensGerados()
        dgv_Titulos.EndEdit()
        For Each linha As DataGridViewRow In dgv_Titulos.Rows
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = " & If(CBool(If(IsDBNull(linha.Cells("X_GEROU_DDA").Value), False, linha.Cells("X_GEROU_DDA").Value)), 1, 0) &
                            " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_LANCAMENTO = " & CLng(linha.Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(linha.Cells("NR_PARCELA").Value))
        Next
        Atualiza_Titulos_Gerados()
        Carrega_Grid()
    End Sub

End Class
