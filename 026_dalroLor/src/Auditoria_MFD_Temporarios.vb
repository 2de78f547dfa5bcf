Imports System.IO

Partial Public Class frm_Auditoria_MFD

    ''' <summary>
    ''' Reads the MFD file exported by the printer and fills TMP_PDV_AUDITORIA_CAT (E14, one row per
    ''' cupom) and TMP_PDV_AUDITORIA_CAT_ITENS (E15, one row per item) of the current user. The record
    ''' type is the first 3 characters of the line, the fields are fixed-width. Only the printer's
    ''' serial and the period of the screen are kept.
    ''' </summary>
    Private Sub Gravar_Dados_MFD_Temporarios(ByVal Caminho_Arquivo As String)
        Try
            Executar_Consulta("DELETE FROM dbo.TMP_PDV_AUDITORIA_CAT_ITENS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Executar_Consulta("DELETE FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            Dim Nr_Serie As String = Trim(lbl_Nr_Serie_Impressora.Text)
            Dim Dt_Inicial As Date = CDate(lbl_DtInicial.Text).Date
            Dim Dt_Final As Date = CDate(lbl_DtFinal.Text).Date
            Dim Cupons As New HashSet(Of Long)

            For Each Linha As String In File.ReadAllLines(Caminho_Arquivo, System.Text.Encoding.Default)
                If Linha.Length < 3 OrElse Trim(Campo(Linha, 4, 20)) <> Nr_Serie Then Continue For

                Select Case Linha.Substring(0, 3)
                    Case "E14"
                        Dim Dt_Cupom As Date = Data_Campo(Campo(Linha, 65, 8))
                        If Dt_Cupom < Dt_Inicial OrElse Dt_Cupom > Dt_Final Then Continue For
                        Dim Nr_Cupom As Long = CLng(Val(Campo(Linha, 56, 9)))
                        Cupons.Add(Nr_Cupom)
                        Executar_Consulta("INSERT INTO dbo.TMP_PDV_AUDITORIA_CAT (CD_USUARIO, NR_SERIE_IMPRESSORA, NR_CUPOM, NR_CONTADOR, DT_CUPOM_FISCAL, VL_TOTAL_CUPOM, VL_DESCONTO, VL_ACRESCIMO, DS_STATUS, NR_CNPJ_CPF) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                          CLng(Codigo_Usuario), Nr_Serie, Nr_Cupom, CLng(Val(Campo(Linha, 47, 9))), Dt_Cupom,
                                          Valor_Campo(Linha, 115, 14), Valor_Campo(Linha, 87, 13), Valor_Campo(Linha, 101, 13),
                                          If(Campo(Linha, 129, 1) = "S", "CANCELADO", "FINALIZADO"), Campo(Linha, 184, 14).PadLeft(14, "0"c))
                    Case "E15"
                        Dim Nr_Cupom As Long = CLng(Val(Campo(Linha, 47, 9)))
                        If Not Cupons.Contains(Nr_Cupom) Then Continue For
                        ' Partial totalizer: "01T1800" taxed at 18,00%, "F1" substitution, "I1" exempt, "N1" not taxed.
                        Dim Totalizador As String = Trim(Campo(Linha, 230, 7))
                        Dim Tributado As Boolean = Totalizador.Length >= 7 AndAlso Totalizador.Substring(2, 1) = "T"
                        Dim Situacao As String = If(Tributado, "00", If(Totalizador.StartsWith("F"), "60", If(Totalizador.StartsWith("I"), "40", "41")))
                        Dim Casas_Quantidade As Integer = CInt(Val(Campo(Linha, 273, 1)))
                        Dim Casas_Unitario As Integer = CInt(Val(Campo(Linha, 274, 1)))
                        Dim Vl_Total As Double = Valor_Campo(Linha, 216, 14)
                        Executar_Consulta("INSERT INTO dbo.TMP_PDV_AUDITORIA_CAT_ITENS (CD_USUARIO, NR_CUPOM_FISCAL, CD_ITEM, CD_MATERIAL, DS_PRODUTO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, VL_ACRESCIMO_ITEM, CD_SITUACAO_TRIBUTARIA, NR_SITTRIBUTARIA_ECF, VL_BASE_ICMS, AL_ICMS, X_CANCELADO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                          CLng(Codigo_Usuario), Nr_Cupom, CLng(Val(Campo(Linha, 65, 3))), CLng(Val(Campo(Linha, 68, 14))),
                                          Trim(Campo(Linha, 82, 100)), Trim(Campo(Linha, 189, 3)),
                                          Val(Campo(Linha, 182, 7)) / 10 ^ Casas_Quantidade, Val(Campo(Linha, 192, 8)) / 10 ^ Casas_Unitario, Vl_Total,
                                          Valor_Campo(Linha, 200, 8), Valor_Campo(Linha, 208, 8), Situacao, Totalizador,
                                          If(Tributado, Vl_Total, 0.0), If(Tributado, Val(Totalizador.Substring(3)) / 100, 0.0),
                                          If(Campo(Linha, 237, 1) = "S", 1L, 0L))
                End Select
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The field at 1-based position Inicio of Tamanho characters; "" past the end of the line.</summary>
    Private Shared Function Campo(ByVal Linha As String, ByVal Inicio As Integer, ByVal Tamanho As Integer) As String
        If Linha.Length < Inicio Then Return ""
        Return Linha.Substring(Inicio - 1, Math.Min(Tamanho, Linha.Length - Inicio + 1))
    End Function

    ''' <summary>A money field of the file: digits with 2 implied decimals.</summary>
    Private Shared Function Valor_Campo(ByVal Linha As String, ByVal Inicio As Integer, ByVal Tamanho As Integer) As Double
        Return Val(Campo(Linha, Inicio, Tamanho)) / 100
    End Function

    ''' <summary>A date field of the file, AAAAMMDD.</summary>
    Private Shared Function Data_Campo(ByVal Texto As String) As Date
        Return New Date(CInt(Val(Texto.Substring(0, 4))), CInt(Val(Texto.Substring(4, 2))), CInt(Val(Texto.Substring(6, 2))))
    End Function

End Class
