' Turns a numeric code into a fixed Portuguese description. Each call builds a 101-slot string
' array, fills the known slots and indexes the array with the code. The five lookups work alone
' and share no state, so they can be called in any order. A code that hits an unfilled slot comes
' back as Nothing, and a slot filled with an empty literal comes back as an empty string. A code
' outside 0 to 100 or beyond the Integer range raises an exception, which is reported through
' Trata_Erros and turned into an empty string; only one lookup takes its code as text and screens
' it with IsNumeric first.
Imports System

Imports System.Math


Partial Public Class boleto

    ''' <summary>
    ''' Returns the description for an occurrence code, for example 6 gives "06 - LIQUIDAÇÃO
    ''' NORMAL". A code such as 5, which no line fills, gives Nothing rather than an empty string,
    ''' so callers that call string methods on the result must allow for Nothing.
    ''' </summary>
    Public Function Get_Ocorrencia_Banrisul(ByVal Nr_Posicao As Long) As String

        Try
            ' The upper bound of 100 makes the valid indexes 0 through 100. The array is rebuilt
            ' on every call, so supporting a new code only needs one more assignment below.
            Dim Descricoes(100) As String
            Descricoes(2) = "02 - ENTRADA CONFIRMADA"
            Descricoes(3) = "03 - ENTRADA REJEITADA"
            ' Slot 4 is given an empty string, so code 4 returns "" instead of Nothing.
            Descricoes(4) = ""
            Descricoes(6) = "06 - LIQUIDAÇÃO NORMAL"
            Descricoes(7) = "07 - LIQUIDAÇÃO-PARCIAL"
            Descricoes(8) = "08 - LIQUIDAÇÃO-EM CARTÓRIO"
            Descricoes(9) = "09 - BAIXA SOLICITADA"
            Descricoes(10) = "10 - BAIXADO CONF.INSTRUÇÕES"
            Descricoes(11) = "11 - TÍTULO EM-SER (SÓ NO INÍCIO DO ARQ.)"
            Descricoes(12) = "12 - ABATIMENTO CONCEDIDO"
            Descricoes(13) = "13 - ABATIMENTO CANCELADO"
            Descricoes(14) = "14 - VENCIMENTO ALTERADO"
            Descricoes(15) = "15 - LIQUIDAÇÃO EM CARTÓRIO"
            Descricoes(16) = "16 - ALTERAÇÃO DE DADOS"
            Descricoes(18) = "18 - DESPESAS DE PROTESTO"
            Descricoes(19) = "19 - CUSTAS DE PROTESTO"
            Descricoes(20) = "20 - CUSTAS DE SUSTAÇÃO"
            Descricoes(21) = "21 - CUSTAS DE CARTÓRIO DISTRIB."
            Descricoes(22) = "22 - CUSTAS DE CARTÓRIO"
            Descricoes(23) = "23 - PROTESTO POR EDITAL"
            Descricoes(25) = "25 ENTRADA BOLETO CORRE(PERDERÁ O 0)"
            Descricoes(26) = "26 - INSTRUÇÃO REJEITADA"
            Descricoes(30) = "30 - ALTERAÇÃO DE OUTROS DADOS REJEITADA"
            Descricoes(31) = "31 - ALTERAÇÃO NOME ABREV./NR. T. ARE"
            Descricoes(32) = "32 - ALTERAÇÃO NOME ABREV./ENDEREÇO"
            Descricoes(33) = "33 - ALTERAÇÃO NOME ABREV./ENDEREÇO"
            Descricoes(34) = "34 - BAIXA POR TER SIDO PROTESTADO"
            Descricoes(40) = "40 - ENTRADA EM PREJUÍZO-TIT.SEM CLIENTE"
            Descricoes(41) = "41 - TÍTULO LIQUIDADO EM PREJUÍZO"
            Descricoes(42) = "42 - LIQUIDAÇÃO EM PREJUÍZO"
            Descricoes(43) = "43 - SOLICITAÇÃO DE BAIXA"
            Descricoes(44) = "44 - PROTESTADO E BAIXADO P/ PAGAR-PREJUÍZO"
            Descricoes(45) = "45 - COMPLEMENTO DE LIQUIDAÇÃO PREJUÍZO"
            Descricoes(46) = "46 - INSTRUÇÃO REJEIT.CONF.AUT."
            Descricoes(47) = "47 - BAIXA COM TRANSF. PARA DESCONTADA"
            Descricoes(68) = "68 - SUSPENSÃO"
            Descricoes(69) = "69 - VINCULADA"
            ' CInt narrows the Long first. A value past the Integer range throws
            ' OverflowException, and a value below 0 or above 100 throws IndexOutOfRangeException;
            ' both land in the Catch below.
            Get_Ocorrencia_Banrisul = Descricoes(CInt(Nr_Posicao))
        Catch ex As Exception
            ' Passes the exception message with "Boleto." and the running method's name appended,
            ' plus an empty second argument, then the function returns an empty string.
            Call Trata_Erros(ex.Message & "Boleto." & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Get_Ocorrencia_Banrisul = ""
        End Try


    End Function
    ''' <summary>
    ''' Takes the reason code as text, so padded input such as "05" is accepted without the caller
    ''' converting it first.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Banrisul(ByVal Nr_Posicao As String) As String
        Try
            Dim Descricoes(100) As String
            ' Non-numeric text, including an empty string, skips the table and returns "" through
            ' the Else branch.
            If IsNumeric(Nr_Posicao) Then
                ' Assigns the Double back into the String parameter through implicit conversion,
                ' so "05" becomes 5 and is stored as "5", dropping the leading zero before the
                ' index is taken.
                Nr_Posicao = CDbl(Nr_Posicao)
                Descricoes(1) = "01-TARIFA DE PERMANÊNCIA"
                Descricoes(2) = "02-CEP.NÃO-NUMÉRICO OU CEP COM ZEROS"
                Descricoes(4) = "04-COD.MOEDA DIFERENTE DE CONTRATO"
                Descricoes(5) = "05-TAMANHO DO TÍTULO MENOR QUE 140"
                Descricoes(8) = "08-DADOS BNF-ESTADUAL INVÁLIDOS"
                Descricoes(9) = "09-COD.INSC.BNF-ESTADUAL INVÁLIDO OU E"
                Descricoes(10) = "10-INSC.BNF-ESTADUAL CLIE.ISENTA DE"
                Descricoes(15) = "15- CARTEIRA INVÁLIDA P/ BLOQUETOADO"
                Descricoes(16) = "16- NOME DO CLIENTE NÃO INFORMADO"
                Descricoes(17) = "17- DADOS DO ENDEREÇO NÃO INFORMADO"
                ' Slots given "" here return an empty string. Numbers never assigned, such as 3 or
                ' 6, return Nothing instead.
                Descricoes(18) = ""
                Descricoes(20) = ""
                Descricoes(21) = ""
                Descricoes(23) = ""
                Descricoes(24) = ""
                Descricoes(25) = ""
                Descricoes(26) = ""
                Descricoes(27) = ""
                Descricoes(28) = ""
                Descricoes(29) = "29-NOME OU RAZÃO SOCIAL DO SACADOR(A)"
                Descricoes(30) = ""
                Descricoes(32) = ""
                Descricoes(33) = ""
                Descricoes(34) = ""
                Descricoes(37) = ""
                Descricoes(38) = "38-VALOR DE IOF = OU > 5% OU = A 0,97"
                Descricoes(39) = "39-COBRANÇA DE JUROS -1% A.M.OU MAIOR"
                Descricoes(40) = "40-COBRANÇA DE JUROS = OU MAIOR QUE 2%"
                Descricoes(41) = "41-COBRANÇA DE JUROS = OU MAIOR QUE 20%"
                Descricoes(42) = "42-COBRANÇA DE JUROS 2997%"
                Descricoes(43) = "43-COD ESPÉCIE DOC. INVÁLIDA E = OU 98"
                Descricoes(44) = "44-RECOMENDAÇÃO DO BNF - ESPÉCIE DOC."
                Descricoes(45) = "45-COD. MOEDA DIFERENTE DE REAL"
                Descricoes(46) = "46-FALTA DADOS P/ TÍTULO DE ALIENAÇÃO"
                Descricoes(47) = "47-VENCIMENTO MENOR QUE DATA DE EMISSAO"
                Descricoes(48) = "48-DADOS P/ TÍTULO VINCULADO INVÁLIDO"
                Descricoes(49) = ""
                Descricoes(50) = "50-DATA ENTRADA MANOR QUE VENCIMENTO"
                Descricoes(52) = "52-DATA PARA DESCONTO MAIOR VENCIMENTO"
                Descricoes(53) = "53-N bANCARIO PARA O TÍTULO"
                Descricoes(54) = "54-ESPÉCIE DE TÍTULO NÃO PERMITIDA"
                Descricoes(57) = "57-CEP INVÁLIDO P/ O ESTADO DO ACEITANTE"
                Descricoes(58) = "58-SEVENTP.NÃO-PERMITIDO P/ A"
                Descricoes(59) = "59-IMPOSSIVEL-FORA GARANTIDO"
                Descricoes(60) = "60-CONTRATO INVÁLIDO, IMPEDITIVO DE"
                Descricoes(62) = "62- PARÂMETRO DO BNF NÃO PERMITE ESTA"
                Descricoes(63) = "63-DADOS DO BNF INCOMPATÍVEIS COM"
                Descricoes(79) = "79-JUROS DE 1 DIA NÃO INFORMADO"
                Descricoes(80) = "80-OCORRÊNCIA COM BOLETO INVÁLIDO -"
                Descricoes(86) = "86-VALOR DA PRIM.PARCELA CONFLITANTE"
            Else
                Get_Motivo_Ocorrencia_Banrisul = ""
                Exit Function
            End If
            ' CInt turns the text back into an Integer and rounds any fractional part. "5" selects
            ' slot 5, while "150" falls outside the array and ends in the Catch.
            Get_Motivo_Ocorrencia_Banrisul = Descricoes(CInt(Nr_Posicao))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "Boleto." & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Get_Motivo_Ocorrencia_Banrisul = ""
        End Try


    End Function
    ''' <summary>
    ''' Uses the same scheme as the first lookup with its own table. For example, 17 gives "17 -
    ''' LIQUIDAÇÃO APÓS BAIXA OU LIQUIDAÇÃO TÍTULO", 16 and 19 to 22 give "", and unassigned numbers
    ''' such as 25 give Nothing.
    ''' </summary>
    Public Function Get_Ocorrencia_Bradesco(ByVal Nr_Posicao As Long) As String

        Try
            Dim Descricoes(100) As String
            Descricoes(2) = "02 - ENTRADA CONFIRMADA"
            Descricoes(3) = "03 - ENTRADA REJEITADA"
            Descricoes(6) = "06 - LIQUIDAÇÃO NORMAL"
            Descricoes(9) = "09 - BAIXADO AUTOMATICAMENTE VIA ARQUIVO"
            Descricoes(10) = "10 - BAIXADO CONFORME INSTRUÇÕES"
            Descricoes(11) = "11 - TÍTULOS EM SER - SÓ NO INÍCIO DE ARQUIVO"
            Descricoes(12) = "12 - ABATIMENTO CONCEDIDO"
            Descricoes(13) = "13 - ABATIMENTO CANCELADO"
            Descricoes(14) = "14 - VENCIMENTO ALTERADO"
            Descricoes(15) = "15 - BAIXAS REJEITADAS"
            Descricoes(16) = ""
            Descricoes(17) = "17 - LIQUIDAÇÃO APÓS BAIXA OU LIQUIDAÇÃO TÍTULO"
            Descricoes(18) = "18 - ACERTO DE DEPOSITÁRIA"
            Descricoes(19) = ""
            Descricoes(20) = ""
            Descricoes(21) = ""
            Descricoes(22) = ""
            Descricoes(23) = "23 - ENTRADA EM CARTÓRIO"
            Descricoes(24) = ""
            Descricoes(27) = "27 - BAIXA REJEITADA"
            Descricoes(28) = "28 - DEBITO DE TARIFAS"
            Descricoes(29) = ""
            Descricoes(30) = "30 - ALTERAÇÃO DE DADOS REJEITADA"
            Descricoes(32) = "32 - INSTR.JUROS REJEITADA"
            Descricoes(33) = "33 - ALT.DADOS REJ.DATA"
            Descricoes(34) = "34 - BAIXADO - COM REC. PELO PORTADOR"
            Descricoes(35) = "35 - DESAGENDAMENTO DO DÉBITO AUTOMÁTICO"
            Descricoes(40) = "40 - ESTORNO DE PAGAMENTO"
            Descricoes(55) = "55 - SUST.ENT.EM CART.(TIT.DESCONTADO)"
            Descricoes(68) = "68 - ACERTO DOS DADOS DO RATEIO DE CRÉDITO."
            Descricoes(69) = "69 - CANCELAMENTO DOS DADOS DO RATEIO."
            ' A code that is too large for CInt or lies outside 0 to 100 throws here and is
            ' handled by the Catch, as in the other lookups.
            Get_Ocorrencia_Bradesco = Descricoes(CInt(Nr_Posicao))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "Boleto." & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Get_Ocorrencia_Bradesco = ""
        End Try


    End Function
    ''' <summary>
    ''' Takes the code as a Long with no numeric screening. Index 0 is valid and returns "" because
    ''' slot 0 is assigned.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Bradesco(ByVal Nr_Posicao As Long) As String
        Try
            Dim Descricoes(100) As String
            Descricoes(0) = ""
            Descricoes(1) = ""
            Descricoes(4) = ""
            Descricoes(15) = ""
            Descricoes(17) = ""
            Descricoes(21) = ""
            Descricoes(24) = ""
            Descricoes(27) = ""
            Descricoes(38) = ""
            Descricoes(39) = ""
            Descricoes(43) = ""
            ' Each labelled entry sits one index below the number printed in its text. An argument
            ' of 45 returns the text beginning "46", and 89 returns the one beginning "90".
            Descricoes(45) = "46 - ESPÉCIE DE TÍTULO INVÁLIDO"
            Descricoes(46) = "47 - FALTA A DATA DO VENCIMENTO"
            Descricoes(47) = "48 - NOSSO NÚMERO EM DUPLICIDADE NO ARQUIVO"
            Descricoes(48) = ""
            Descricoes(50) = "51 - TARIFA DE PERMANÊNCIA INVÁLIDA"
            Descricoes(53) = "54 - DATA DA INSTRUÇÃO ENTRADA MENOR QUE A DATA GRAV"
            Descricoes(54) = "55 - CÓDIGO DE MOEDA DIFERENTE DE 9"
            Descricoes(67) = "68 - DÉBITO NÃO AGENDADO – ERRO NOS DADOS DA REMESSA"
            Descricoes(68) = "69 - DÉBITO NÃO AGENDADO - SACADO NÃO CONSTA NO"
            Descricoes(69) = "70- DÉBITO NÃO AGENDADO - CEP INVÁLIDO"
            Descricoes(70) = "71- DÉBITO NÃO AGENDADO - CORRENTISTA VINCULADO NA"
            Descricoes(71) = "72- DÉBITO NÃO AGENDADO - FORA DA ÁREA DE ABRANG"
            Descricoes(72) = "73- DÉBITO NÃO AGENDADO - INSCRIÇÃO INVÁLIDA"
            Descricoes(73) = "74- DÉBITO NÃO AGENDADO - OPERAÇÃO DE CONSIGNAÇÃO NÃO CADASTRADO"
            Descricoes(75) = "76- DÉBITO NÃO AGENDADO - CORRENTISTA COM BLOQUETO EM SER"
            Descricoes(76) = ""
            Descricoes(86) = ""
            Descricoes(89) = "90- DÉBITO CANCELADO: NÚMERO DA IMOBILIÁRIA NÃO CONFERE"
            Descricoes(90) = ""
            Get_Motivo_Ocorrencia_Bradesco = Descricoes(CInt(Nr_Posicao))
        Catch ex As Exception
            ' Reports the failure the same way as the other lookups and returns an empty string,
            ' so an invalid code and an empty slot look alike to the caller.
            Call Trata_Erros(ex.Message & "Boleto." & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Get_Motivo_Ocorrencia_Bradesco = ""
        End Try
    End Function
    ''' <summary>
    ''' Uses the same array scheme with a shorter table. Every labelled code lies between 2 and 17,
    ''' the slots from 19 to 34 assigned here return "", and any other index from 0 to 100 returns
    ''' Nothing.
    ''' </summary>
    Public Function Get_Ocorrencia_Sicredi(ByVal Nr_Posicao As Long) As String

        Try
            Dim Descricoes(100) As String
            Descricoes(2) = "02 - Protesto"
            Descricoes(3) = "03 - Erro: Nosso numero em duplicidade"
            Descricoes(6) = "06 - Titulo liquidado com cheque"
            Descricoes(9) = "09 - Baixa determinada atraves do arquivo"
            Descricoes(10) = "10 - Solicitação/Transferência para prejuizo"
            Descricoes(12) = "12 - Titulo protestado e baixado"
            Descricoes(13) = "13 - Titulo em litigio"
            Descricoes(14) = "14 - Liquidacao com cheque OP PAGA Aguardar 07 dias uteis Especie 20"
            Descricoes(15) = "15 -  Liquidacao mediante credito"
            Descricoes(17) = "17 - Liquidacao Manual Sem motivo Aguardar 07 dias uteis"
            Descricoes(19) = ""
            Descricoes(20) = ""
            Descricoes(23) = ""
            Descricoes(24) = ""
            Descricoes(27) = ""
            Descricoes(28) = ""
            Descricoes(30) = ""
            Descricoes(32) = ""
            Descricoes(33) = ""
            Descricoes(34) = ""
            ' A negative code or one above 100 throws IndexOutOfRangeException here, and the Catch
            ' reports it and returns an empty string.
            Get_Ocorrencia_Sicredi = Descricoes(CInt(Nr_Posicao))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "Boleto." & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Get_Ocorrencia_Sicredi = ""
        End Try


    End Function
End Class
