Imports System.Windows.Forms

Partial Public Module TemporariaDdaRemessaServico

    ''' <summary>
    ''' Titles are staged with X_GEROU_DDA = 0; the ticks of the grid are written to the user's
    ''' staged rows (TMP_FINANCEIRO_DDA_REMESSA, by launch and instalment) before they are read
    ''' back, since only the rows flagged 1 are sent.
    ''' </summary>
    Private Sub AtualizarValorAntesSelect(ByVal gridTitulos As DataGridView)
        gridTitulos.EndEdit()
        For Each linha As DataGridViewRow In gridTitulos.Rows
            If Not IsNumeric(linha.Cells("CD_LANCAMENTO").Value) OrElse Not IsNumeric(linha.Cells("NR_PARCELA").Value) Then Continue For
            Dim marcado As Boolean = linha.Cells("X_GEROU_DDA").Value IsNot Nothing AndAlso Not IsDBNull(linha.Cells("X_GEROU_DDA").Value) AndAlso CBool(linha.Cells("X_GEROU_DDA").Value)

            Dim comando As New ADODB.Command
            comando.ActiveConnection = ConexaoBd.CnBanco
            comando.CommandType = ADODB.CommandTypeEnum.adCmdText
            comando.CommandText = "UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET X_GEROU_DDA = ? WHERE CD_USUARIO = ? AND CD_LANCAMENTO = ? AND NR_PARCELA = ?"
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, If(marcado, 1, 0)))
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(linha.Cells("CD_LANCAMENTO").Value)))
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(linha.Cells("NR_PARCELA").Value)))
            comando.Execute()
        Next
    End Sub

    ''' <summary>The company's bank of the remittance must be known: number and name both filled.</summary>
    Private Function ValidarNrBanco(ByVal numeroBanco As Object, ByVal descricaoBanco As Object) As Boolean
        Return Not String.IsNullOrWhiteSpace(Convert.ToString(numeroBanco)) AndAlso
               Not String.IsNullOrWhiteSpace(Convert.ToString(descricaoBanco)) AndAlso
               Convert.ToString(numeroBanco).Trim() <> "0"
    End Function

    ''' <summary>
    ''' Every staged title of the user flagged to send, other than payment types 11 and 35 (which
    ''' go without a slip), must carry a typeable line of 47 or 48 digits or a barcode of 44.
    ''' </summary>
    Private Function ValidarLinhaDigitavel() As Boolean
        Dim titulos As ADODB.Recordset = Executar_Consulta("SELECT DS_LINHA_DIGITAVEL, DS_CODIGO_BARRA, DS_FORMA_PAGAMENTO_DDA FROM DBO.TMP_FINANCEIRO_DDA_REMESSA " &
                                                          "WHERE CD_USUARIO = ? AND X_GEROU_DDA = 1", CLng(Codigo_Usuario))
        Try
            Do While Not titulos.EOF
                Dim forma As String = Trim(Convert.ToString(titulos.Fields("DS_FORMA_PAGAMENTO_DDA").Value))
                If forma <> "11" AndAlso forma <> "35" Then
                    Dim linha As String = Digitos_Linha_Dda(Convert.ToString(titulos.Fields("DS_LINHA_DIGITAVEL").Value))
                    Dim barras As String = Digitos_Linha_Dda(Convert.ToString(titulos.Fields("DS_CODIGO_BARRA").Value))
                    If Not (linha.Length = 47 OrElse linha.Length = 48 OrElse barras.Length = 44) Then Return False
                End If
                titulos.MoveNext()
            Loop
            Return True
        Finally
            If titulos.State = ADODB.ObjectStateEnum.adStateOpen Then titulos.Close()
        End Try
    End Function

    Private Function Digitos_Linha_Dda(ByVal texto As String) As String
        Return New String(If(texto, "").Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

End Module
