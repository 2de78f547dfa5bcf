Imports System.Reflection

Partial Public Module Funcoes

    ''' <summary>
    ''' Lê uma coluna da primeira linha de Tabela que atende ao Filtro. Com Ds_Calculo a coluna é a
    ''' expressão calculada com o nome Chave; Ordem vai ao fim do comando (por exemplo "ORDER BY ...").
    ''' Sem linha, com valor nulo ou com erro o retorno é "".
    ''' </summary>
    Public Function Busca_Campo_Tabela(ByVal Ds_Funcao_Chamou As String,
                                       ByVal Formulario As String,
                                       ByVal Chave As String,
                                       ByVal Tabela As String,
                                       Optional ByVal Filtro As String = "",
                                       Optional ByVal Ds_Calculo As String = "",
                                       Optional ByVal Ordem As String = "") As String
        Try
            If Len(Tabela) = 0 Then Return ""

            Dim Retorno As String = ""
            Dim Sql As String = "SELECT " & IIf(Trim(Ds_Calculo) = "", Chave, Ds_Calculo & " AS " & Chave) &
                                " FROM " & Tabela &
                                IIf(Trim(Filtro) <> "", " WHERE " & Filtro, "") &
                                IIf(Trim(Ordem) <> "", " " & Ordem, "")

            Dim TAB As New ADODB.Recordset
            With TAB
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Abrir_RecordSet(Ds_Funcao_Chamou, Formulario, 0, TAB, Sql)
                Sql = String.Empty

                If .State = 1 Then
                    If .RecordCount > 0 Then
                        If Not IsDBNull(.Fields(Chave).Value) Then Retorno = .Fields(Chave).Value
                    End If
                    .Close()
                End If
            End With
            TAB = Nothing

            Return Retorno
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Soma Campo nas linhas de Tabela que atendem ao Filtro; sem linhas a soma é 0.
    ''' </summary>
    Public Function Sum_Campo_Tabela(ByVal Campo As String, ByVal Tabela As String, Optional ByVal Filtro As String = "") As Double
        Dim Soma As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "VL_SOMA", Tabela, Filtro, "SUM(" & Campo & ")", "")
        Return If(IsNumeric(Soma), CDbl(Soma), 0)
    End Function

    ''' <summary>
    ''' True quando Codigo é um número e Tabela tem um registro com Campo igual a ele (o registro da tela
    ''' já existe, e as telas oferecem salvá-lo antes de pesquisar). O quarto argumento, que as telas
    ''' passam sempre como 0, não muda a busca.
    ''' </summary>
    Public Function Verifica_Localizar(ByVal Codigo As String, ByVal Tabela As String, ByVal Campo As String, Optional ByVal Cod_Tipo As Long = 0) As Boolean
        Try
            If Not IsNumeric(Codigo) Then Return False
            Return Busca_Count(Tabela, Campo & " = " & CLng(Codigo)) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

    ''' <summary>Texto para um filtro LIKE de DataView: * % [ ] casam literalmente e o apóstrofo é dobrado.</summary>
    Public Function Escapa_Filtro(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In texto
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function
End Module
