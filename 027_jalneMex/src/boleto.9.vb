' Translates a Citibank return pair, an occurrence code and a command code, into Portuguese
' description text for the boleto class. The occurrence code is compared as a number to pick a
' group, then the command is compared as text to pick a message, and the first match returns.
' Codes that are not numeric return empty text. A numeric code with no matching message falls
' through to a local array that holds no values. Any exception is passed to Trata_Erros with the
' method name appended, and the function then returns empty text.
Imports jalneMex.Procedures
Imports FirebirdSql.Data.FirebirdClient
Imports System.Security.Cryptography

Partial Public Class boleto

    'TITULO- CLASSE BOLETO - MÃ‰TODOS DE RETORNO
    Public Function Get_Motivo_Ocorrencia_Citibank(ByVal Cod_Ocorrencia As String, ByVal Comando As String) As String
        Try
            ' Has 101 slots, indexes 0 to 100. None of them is assigned except slot 0 on the
            ' non-numeric path, so a fallthrough lookup at Retorno yields Nothing rather than text
            ' for any code in that range.
            Dim Code() As String = New String(100) {}

            ' Non-numeric codes skip the numeric Case comparisons below; they return empty text
            ' from SemRetorno without reaching the indexing at Retorno.
            If IsNumeric(Cod_Ocorrencia) = False Then GoTo SemRetorno

            ' The string code is tested against integer Case values, which VB compares
            ' numerically, so "2", "02" and "002" all select the first group.
            Select Case Cod_Ocorrencia
                Case 2
                    ' Commands are matched as exact strings, so "9" does not match "09". Select
                    ' Case stops at the first matching Case, so occurrence 02 with command 09
                    ' returns "01, 02, ou 09-Movimento de Liquidação".
                    Select Case Comando
                        'INSTRUCAO/OCORRENCIA DO BANCO 02
                        Case "09" : Return "01, 02, ou 09-Movimento de Liquidação"
                        Case "13" : Return "01, 02, ou 13-Liquidação em cartório"
                        Case "15" : Return "01, 02, ou 15-Negativação"
                        Case "40" : Return "01, 02, ou 40-Entrada rejeitada"
                        Case "06" : Return "06-Liquidação normal"
                        Case "15" : Return "6 ou 15-Liquidação após baixa"
                        Case "21" : Return "21 - Débito em conta de cobrança"
                        Case "35" : Return "35-Instrução Rejeitada"
                        Case "99" : Return "99-Conforme tabela abaixo"
                        Case "00" : Return "00-Erro de format"
                        Case "01" : Return "01-Código do banco inválido"
                        Case "04" : Return "04-Código do movimento não permitido para a carteira"
                        Case "05" : Return "05-Código do movimento inválido"
                        Case "09" : Return "09-Nosso número inválido"
                        Case "22" : Return "22-Formato/conteúdo inválido do campo CNAB"
                        Case "23" : Return "23-Nosso número duplicado no arquivo"
                        Case "24" : Return "24-Data de emissão do título inválida"
                        Case "25" : Return "25-Agência e código do cedente inválidos, ou não correspondem ao cadastrado no Citibank"
                        Case "26" : Return "26-Data de vencimento inválida"
                        Case "27" : Return "27-Valor do título inválido"
                        Case "28" : Return "28-Espécie do título inválido"
                        Case "29" : Return "29-Data do juros inválida"
                        Case "30" : Return "30-Agência cobradora fora da área de compensação"
                        Case "31" : Return "31-Aceite inválido"
                        Case "32" : Return "32-Data da multa inválida"
                        Case "33" : Return "33-Valor/Percentual da multa inválida"
                        Case "34" : Return "34-Valor do abatimento inválido"
                        Case "35" : Return "35-Valor do desconto inválido"
                        Case "36" : Return "36-Espécie de moeda inválida"
                        Case "37" : Return "37-Endereço do cedente inválido"
                        Case "38" : Return "38-Comando/prazo de protesto inválido"
                        Case "39" : Return "39-Sacado no SEREST"
                        Case "40" : Return "40-Código do bando para débito em conta inválido"
                        Case "44" : Return "44-Agência cobradora inválida"
                        Case "45" : Return "45-Nome do sacado inválido"
                        Case "46" : Return "46-Tipo/número de documento do sacado inválido"
                        Case "47" : Return "47-Endereço do Sacado inválido"
                        Case "48" : Return "48-CEP do sacado inválido"
                        Case "49" : Return "49-Agência/conta do cedente inválida"
                        Case "50" : Return "50-Estado/cidade do sacado inválido"
                        Case "51" : Return "51-Documento já baixado ou liquidado"
                        Case "54" : Return "54-Data de vencimento anterior à data de emissão do título"
                        Case "55" : Return "55-Cedente informado é diferente do pré-cadastrado"
                        ' An empty command under occurrence 02 returns empty text directly instead
                        ' of reaching the array lookup.
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                    End Select
                ' Commands 10 and 48 here return text without the numeric prefix the other
                ' messages carry.
                Case 6
                    Select Case Comando
                        Case "52" : Return "52-Nota de crédito"
                        Case "53" : Return "53Nota de débito"
                        Case "10" : Return "Baixa requerida pelo cliente"
                        Case "48" : Return "Instrução/ Ocorrência rejeitada"
                        Case "" : Return ""
                        Case "" : Return ""
                        Case "" : Return ""
                    End Select
                ' Example: occurrence "10" with command "03" returns "03-Entrada rejeitada".
                ' Command "07" matches nothing here and falls through to the array lookup.
                Case 10
                    Select Case Comando
                        'INSTRUCAO/OCORRENCIA DO BANCO 10
                        Case "02" : Return "02-Entrada confirmada"
                        Case "03" : Return "03-Entrada rejeitada"
                        Case "04" : Return "04-Transferência de carteira/entrada"
                        Case "05" : Return "05-Transferência de carteira/baixa"
                        Case "06" : Return "06-Liquidação normal"
                        Case "08" : Return "08-Liquidação em cartório"
                        Case "09" : Return "09-Baixa simples"
                    End Select
                ' Occurrence 15 only answers an empty command; any other command falls through.
                Case 15
                    Select Case Comando
                        Case "" : Return ""
                    End Select
                ' Gives the same four messages as occurrence 06, without the extra empty-command
                ' case.
                Case 17
                    Select Case Comando
                        Case "52" : Return "52-Nota de crédito"
                        Case "53" : Return "53Nota de débito"
                        Case "10" : Return "Baixa requerida pelo cliente"
                        Case "48" : Return "Instrução/ Ocorrência rejeitada"
                    End Select
                ' Occurrence 90 recognises commands 52, 53 and 10 but maps each to empty text,
                ' which keeps them away from the array lookup.
                Case 90
                    Select Case Comando
                        Case "52" : Return ""
                        Case "53" : Return ""
                        Case "10" : Return ""
                    End Select
            End Select
            ' Reached only when no Case returned, so the occurrence code is already known to be
            ' numeric here.
            GoTo Retorno

' Reached only for non-numeric codes; slot 0 is set so that the return value is empty text.
SemRetorno:
            Code(0) = ""
            Return Code(0)

' Example: occurrence "17" with command "99" ends here and returns Code(17), which is Nothing.
' Occurrence "150" with any command throws here instead.
Retorno:
            ' Cod_Ocorrencia is converted to an index here; a value above 100 or a negative value
            ' throws, and the Catch returns "" after reporting the error.
            Return Code(Cod_Ocorrencia)

        Catch ex As Exception
            ' The error text gets the running method's name appended, so the message is followed
            ' by " - Get_Motivo_Ocorrencia_Citibank". It is then handed to Trata_Erros with an
            ' empty second argument.
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

End Class
