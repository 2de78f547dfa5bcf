' Checks a typed purchase quantity against the per-user, per-product limits in
' TBL_USUARIOS_PERMISSOES_COMPRAS and returns False, after a message, when the quantity falls
' outside them. A null limit counts as 0. A minimum of 0 lets any quantity through, and a maximum
' of 0 means there is no upper bound.
Imports ADODB

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The purchase limits of the user for the product (TBL_USUARIOS_PERMISSOES_COMPRAS, kept in
    ''' frm_Usuarios_Permissoes_Compras): a quantity below the minimum or above the maximum is
    ''' refused with a message. A product with no limits for the user is not restricted.
    ''' </summary>
    Private Function Verifica_Permissao_Quantidade_Compra(ByVal Codigo_Produto As String, ByVal Quantidade As String) As Boolean
        Try
            ' A product code or quantity that is not numeric is let through here, not refused.
            If Not IsNumeric(Codigo_Produto) OrElse Not IsNumeric(Quantidade) Then Return True

            Dim Limites As Recordset = Executar_Consulta("SELECT NR_QUANTIDADE_MINIMA_COMPRA, NR_QUANTIDADE_MAXIMA_COMPRA FROM DBO.TBL_USUARIOS_PERMISSOES_COMPRAS " &
                                                         "WHERE CD_CODUSUARIO = ? AND CD_MATERIAL = ?", Variaveis.Codigo_Usuario, CLng(Codigo_Produto))
            If Limites.EOF Then
                Limites.Close()
                Return True
            End If

            Dim Minima As Double = If(IsDBNull(Limites.Fields("NR_QUANTIDADE_MINIMA_COMPRA").Value), 0, CDbl(Limites.Fields("NR_QUANTIDADE_MINIMA_COMPRA").Value))
            Dim Maxima As Double = If(IsDBNull(Limites.Fields("NR_QUANTIDADE_MAXIMA_COMPRA").Value), 0, CDbl(Limites.Fields("NR_QUANTIDADE_MAXIMA_COMPRA").Value))
            Limites.Close()

            ' The minimum is checked first, so when both limits are broken only the minimum
            ' message appears.
            If CDbl(Quantidade) < Minima Then
                MsgBox("Quantidade Abaixo da Mínima Permitida ao Usuário para este Produto (" & Format(Minima, "#,##0.00") & ").", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            ' The Maxima > 0 guard means that with minimum 5, maximum 0 and quantity 500 the check
            ' passes, while with maximum 100 it fails.
            If Maxima > 0 AndAlso CDbl(Quantidade) > Maxima Then
                MsgBox("Quantidade Acima da Máxima Permitida ao Usuário para este Produto (" & Format(Maxima, "#,##0.00") & ").", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            Return True
        Catch ex As Exception
            ' Any failure in the query or in the conversions is reported through Trata_Erros, and
            ' the quantity is refused.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

End Class
