''' <summary>
''' Which return occurrences settle a title, and the warning for a title with a linked situation.
''' </summary>
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The occurrence codes (CD_RETORNO_BANCO) the return readers treat as paid: 06 settled, 09 written
    ''' off by the bank, 15 settled at the notary, 17 settled after a write-off.
    ''' </summary>
    Private Function Baixar_Titulo(ByVal Cd_Retorno_Banco As Object) As Boolean
        If Not IsNumeric(Cd_Retorno_Banco) Then Return False
        Return {6, 9, 15, 17}.Contains(CInt(Cd_Retorno_Banco))
    End Function

    ''' <summary>
    ''' Warns, before a title the return settles is written off, that the instalment has a linked
    ''' situation (Get_Situacao_Titulo_Financeiro), as the settlement screen does.
    ''' </summary>
    Private Sub Validar_Situacao(ByVal Cd_Retorno_Banco As Object, ByVal Cod_Lancamento As String, ByVal Nr_Parcela As String)
        If Not Baixar_Titulo(Cd_Retorno_Banco) Then Exit Sub
        Dim Situacao As String = Get_Situacao_Titulo_Financeiro(Me, Cod_Lancamento, Nr_Parcela)
        If Situacao <> "" Then
            MsgBox("ATENÇÃO! " & vbCrLf & "O TÍTULO " & Cod_Lancamento & " PARCELA " & Nr_Parcela & " POSSUI SITUAÇÃO VINCULADA: " & Situacao, MsgBoxStyle.Information, My.Application.Info.Title)
        End If
    End Sub

End Class
