Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores a multi-selection field as rows of its child table: the rows of the record are
    ''' replaced by one row per code of the ";"-separated list (the format LocalizarCampoMultiSelecao
    ''' reads back). Table and column names come from the caller; the codes go as parameters.
    ''' </summary>
    Private Sub GravarCampoMultiSelecao(campoChave As String, valorChave As String, listaCodigos As String, tabela As String, campoCodigo As String)
        If Not IsNumeric(valorChave) Then Exit Sub

        ExecutarComandoMultiSelecao($"DELETE FROM {tabela} WHERE {campoChave} = ?", CDbl(valorChave))

        For Each codigo As String In listaCodigos.Split(";"c).Select(Function(x) x.Trim()).Distinct()
            If IsNumeric(codigo) Then
                ExecutarComandoMultiSelecao($"INSERT INTO {tabela} ({campoChave}, {campoCodigo}) VALUES (?, ?)", CDbl(valorChave), CDbl(codigo))
            End If
        Next
    End Sub

    Private Sub ExecutarComandoMultiSelecao(sql As String, ParamArray valores() As Double)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CnBanco
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = sql
        For Each valor As Double In valores
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , valor))
        Next
        cmd.Execute()
    End Sub

End Class
