' Translates a two-character reason code for a Sicredi occurrence into a Portuguese description.
' The one function rebuilds a local table of known codes on every call, scans that table for the
' code passed in, and takes the description from a chain of tests on the code's value. The
' occurrence number matters only when it is 28, when several codes are cleared to empty. Unknown,
' blank or empty codes all return an empty string, and so does any exception, which is also sent
' to the shared error handler.
Imports System.Math
Imports System.DBNull
Imports CrystalDecisions
Imports ADODB

Partial Public Class boleto

    ''' <summary>
    ''' Nr_Posicao is the code to look up and is compared as a whole string against the table
    ''' entries. Cod_Ocorrencia is only ever compared with 28. The result depends only on the code's
    ''' value and on whether the occurrence is 28, never on where the code sits in the table.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Sicredi(ByVal Nr_Posicao As String, ByVal Cod_Ocorrencia As Long) As String

        ' The whole body is guarded, so a failure returns an empty string instead of reaching the
        ' caller as an exception.
        Try

            Dim vErro As String

            ' Erro(200) has indices 0 to 200, but only 1 to 150 are filled below, so slot 0 and
            ' slots 151 to 200 stay Nothing. The loop further down runs to the upper bound, so
            ' those unfilled slots are still compared.
            Dim Erro(200) As String

            ' Stays empty unless a recognised code is matched, which is the value callers get for
            ' unknown input.
            vErro = ""

            ' 01 - Solicitação de baixa
            Erro(01) = "AA"
            ' 02 - Solicitação de Protesto
            Erro(02) = "AB"
            ' 03 - Solicitação de Dispensa de juros
            Erro(03) = "AC"
            ' 04 - Alteração de Prazo limite de recebimento
            Erro(04) = "AD"
            ' 05 - Alteração de Juros de Mora
            Erro(05) = "AE"
            ' 06 - Alteração de Desconto
            Erro(06) = "AF"
            ' 07 - Alteração do número de dias para protesto de Dispensa de juros
            Erro(07) = "AG"
            ' 08 - Devolução ao cedente, BD em duplicidade
            Erro(08) = "AN"
            ' 09 - Alteração de nome do sacado
            Erro(09) = "CR"
            ' 10 - Alteração do endereço do sacado
            Erro(10) = "CS"
            ' 11 - Alteração de valor nominal do título
            Erro(11) = "EV"
            ' 12 - Solicitação de inclusão de desconto
            Erro(12) = "HH"
            ' 13 - Alteração de espécie de título
            Erro(13) = "62"
            ' 14 - Devolução ao cedente por devolução indevida de protesto
            Erro(14) = "HI"
            ' 15 - Concessão de Alegação
            Erro(15) = "10"
            ' 16 - Retirada de Alegação
            Erro(16) = "x0"
            ' 17 - Pedido de baixa
            Erro(17) = "A "
            ' 18 - Solicitação de pedido de entrada em cartório para protesto
            Erro(18) = "DE"
            ' 19 - Solicitação de sustação de protesto e manutenção ao cedente
            Erro(19) = "SC"
            ' 20 - Baixado por determinação judicial
            Erro(20) = "JS"
            ' 21 - Solicitação de alteração da data de protesto
            Erro(21) = "AG"
            ' 22 - Descontos por título, alt. de vlr. máximo de desc.
            Erro(22) = "HJ"
            ' 23 - Descontos por título, alt. de vlr. mínimo de desc.
            Erro(23) = "HK"
            ' 24 - Alteração espécie doc.para Nota Promissória
            Erro(24) = "p1"
            ' 25 - Alteração espécie doc.para Nota de Seguro
            Erro(25) = "p2"


            ' Unused slots hold two spaces instead of Nothing, so a blank two-space input matches
            ' them, and the tests below turn that match into an empty description.
            Erro(26) = "  "
            ' 27 - Alteração espécie doc.para Letra de Cambio
            Erro(27) = "60"
            ' 28 - Devolução ao cedente, liquidado por cartório
            Erro(28) = "BC"


            ' Slots 29 to 141 are all blank placeholders. Putting a new code into the table is not
            ' enough on its own: the If chain inside the loop also needs a line for the new value,
            ' or a match on it still returns an empty string.
            Erro(29) = "  "
            Erro(30) = "  "
            Erro(31) = "  "
            Erro(32) = "  "
            Erro(33) = "  "
            Erro(34) = "  "
            Erro(35) = "  "
            Erro(36) = "  "
            Erro(37) = "  "
            Erro(38) = "  "
            Erro(39) = "  "
            Erro(40) = "  "
            Erro(41) = "  "
            Erro(42) = "  "
            Erro(43) = "  "
            Erro(44) = "  "
            Erro(45) = "  "
            Erro(46) = "  "
            Erro(47) = "  "
            Erro(48) = "  "
            Erro(49) = "  "
            Erro(50) = "  "
            Erro(51) = "  "
            Erro(52) = "  "
            Erro(53) = "  "
            Erro(54) = "  "
            Erro(55) = "  "
            Erro(56) = "  "
            Erro(57) = "  "
            Erro(58) = "  "
            Erro(59) = "  "
            Erro(60) = "  "
            Erro(61) = "  "
            Erro(62) = "  "
            Erro(63) = "  "
            Erro(64) = "  "
            Erro(65) = "  "
            Erro(66) = "  "
            Erro(67) = "  "
            Erro(68) = "  "
            Erro(69) = "  "
            Erro(70) = "  "
            Erro(71) = "  "
            Erro(72) = "  "
            Erro(73) = "  "
            Erro(74) = "  "
            Erro(75) = "  "
            Erro(76) = "  "
            Erro(77) = "  "
            Erro(78) = "  "
            Erro(79) = "  "
            Erro(80) = "  "
            Erro(81) = "  "
            Erro(82) = "  "
            Erro(83) = "  "
            Erro(84) = "  "
            Erro(85) = "  "
            Erro(86) = "  "
            Erro(87) = "  "
            Erro(88) = "  "
            Erro(89) = "  "
            Erro(90) = "  "
            Erro(91) = "  "
            Erro(92) = "  "
            Erro(93) = "  "
            Erro(94) = "  "
            Erro(95) = "  "
            Erro(96) = "  "
            Erro(97) = "  "
            Erro(98) = "  "
            Erro(99) = "  "
            Erro(100) = "  "
            Erro(101) = "  "
            Erro(102) = "  "
            Erro(103) = "  "
            Erro(104) = "  "
            Erro(105) = "  "
            Erro(106) = "  "
            Erro(107) = "  "
            Erro(108) = "  "
            Erro(109) = "  "
            Erro(110) = "  "
            Erro(111) = "  "
            Erro(112) = "  "
            Erro(113) = "  "
            Erro(114) = "  "
            Erro(115) = "  "
            Erro(116) = "  "
            Erro(117) = "  "
            Erro(118) = "  "
            Erro(119) = "  "
            Erro(120) = "  "
            Erro(121) = "  "
            Erro(122) = "  "
            Erro(123) = "  "
            Erro(124) = "  "
            Erro(125) = "  "
            Erro(126) = "  "
            Erro(127) = "  "
            Erro(128) = "  "
            Erro(129) = "  "
            Erro(130) = "  "
            Erro(131) = "  "
            Erro(132) = "  "
            Erro(133) = "  "
            Erro(134) = "  "
            Erro(135) = "  "
            Erro(136) = "  "
            Erro(137) = "  "
            Erro(138) = "  "
            Erro(139) = "  "
            Erro(140) = "  "
            Erro(141) = "  "

            ' Slots 142 to 144 repeat AC, AD and AG from the first block, and slot 150 repeats BC.
            ' The description and the occurrence-28 clearing are both chosen from the code's
            ' value, so a repeat produces the same result as the first entry.
            Erro(142) = "AC"
            Erro(143) = "AD"
            Erro(144) = "AG"
            ' Devolução ao Cendente, alteração das instruções
            Erro(145) = "  "
            ' Devolução ao Cedente, Solicitação de dispensa de juros
            Erro(146) = "  "
            ' Devolução ao Cedente, Solicitação de sustação
            Erro(147) = "  "
            ' Devolução ao Cedente, Devolução de outro portador
            Erro(148) = "  "
            ' Devolução ao Cedente, Protesto
            Erro(149) = "  "
            '  Devolução ao Cedente, liquidado por cartório
            Erro(150) = "BC"


            ' Every slot from 1 to 200 is visited with no early exit, so a code stored twice is
            ' handled once per copy, and each pass writes the same value. Slot 0 is skipped. In
            ' Visual Basic a Nothing string compares equal to "", so an empty Nr_Posicao matches
            ' slots 151 to 200, but no test below fires for Nothing and the result stays empty.
            For i = 1 To (Erro.Length - 1)
                If Erro(i) = Nr_Posicao Then
                    ' Inside this block the slot equals Nr_Posicao, so each test really compares
                    ' the input with one literal. Example: "HJ" matches only slot 22; the HJ test
                    ' sets the maximum-discount text and every other test fails.
                    If Erro(i) = "AA" Then vErro = "Solicitação de baixa"
                    If Erro(i) = "AB" Then vErro = "Solicitação de Protesto"
                    If Erro(i) = "AC" Then vErro = "Solicitação de Dispensa de juros"
                    If Erro(i) = "AD" Then vErro = "Solicitação (data) limite recebimento"
                    If Erro(i) = "AE" Then vErro = "Solicitação de Juros de Mora"
                    If Erro(i) = "AF" Then vErro = "Solicitação de Desconto"
                    If Erro(i) = "AG" Then vErro = "Solicitação número de dias para protesto"
                    If Erro(i) = "AN" Then vErro = "Devolução ao cedente, BD em duplicidade"
                    If Erro(i) = "CR" Then vErro = "Solicitação de alteração de nome do sacado"
                    If Erro(i) = "CS" Then vErro = "Solicitação de alteração do endereço do sacado"
                    If Erro(i) = "EV" Then vErro = "Solicitação de alteração de valor nominal"
                    If Erro(i) = "HH" Then vErro = "Solicitação de inclusão de desconto"
                    If Erro(i) = "62" Then vErro = "alteração de espécie de título"
                    If Erro(i) = "HI" Then vErro = "Devolução ao cedente por devolução indevida de protesto"
                    If Erro(i) = "10" Then vErro = "Solicitação de Concessão de Alegação"
                    If Erro(i) = "x0" Then vErro = "Solicitação de Retirada de Alegação"
                    ' The code is the letter A followed by a space, so an input of just "A"
                    ' matches no slot and returns an empty string.
                    If Erro(i) = "A " Then vErro = "Pedido de baixa"
                    If Erro(i) = "DE" Then vErro = "Solicitação de pedido de entrada em cartório para protesto"
                    If Erro(i) = "SC" Then vErro = "Solicitação de sustação de protesto e manutenção ao cedente"
                    If Erro(i) = "JS" Then vErro = "Baixado por determinação judicial"
                    ' Repeats the AG test from above with the same text, so it leaves the result
                    ' unchanged.
                    If Erro(i) = "AG" Then vErro = "Solicitação número de dias para protesto"
                    If Erro(i) = "HJ" Then vErro = "Descontos por título, alteração de valor máximo de desconto"
                    If Erro(i) = "HK" Then vErro = "Descontos por título, alteração de valor mínimo de desconto"
                    If Erro(i) = "p1" Then vErro = "Solicitação de alteração do espécie do documento para 'Promissoria'"
                    If Erro(i) = "p2" Then vErro = "Solicitação de alteração do espécie do documento para 'Nota de Seguro'"
                    ' A blank two-space code matches every placeholder slot and maps to an empty
                    ' description. The identical tests that follow write the same empty value
                    ' again.
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "60" Then vErro = "Solicitação de alteração do espécie do documento para 'Letra de Cambio'"
                    If Erro(i) = "BC" Then vErro = "Devolução ao cedente, liquidado por cartório"
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""
                    If Erro(i) = "  " Then vErro = ""

                    ' For occurrence 28, the codes AC, AD, AG, two spaces and BC are cleared after
                    ' the chain above has set their text, so this block must stay after that
                    ' chain. Example: "AG" with Cod_Ocorrencia 28 returns "", while "AG" with 6
                    ' returns the protest-days text. "HH" is not listed here, so it keeps its text
                    ' for 28.
                    If Cod_Ocorrencia = 28 Then
                        If Erro(i) = "AC" Then vErro = ""
                        If Erro(i) = "AD" Then vErro = ""
                        If Erro(i) = "AG" Then vErro = ""
                        If Erro(i) = "  " Then vErro = ""
                        If Erro(i) = "  " Then vErro = ""
                        If Erro(i) = "  " Then vErro = ""
                        If Erro(i) = "  " Then vErro = ""
                        If Erro(i) = "  " Then vErro = ""
                        If Erro(i) = "BC" Then vErro = ""
                    End If
                End If
            Next

            ' Returns the last text written in the loop, or "" if no slot matched or the matched
            ' code has no description.
            Get_Motivo_Ocorrencia_Sicredi = vErro

        Catch ex As Exception
            ' Any exception is reported through Procedures.Trata_Erros with this method's name
            ' appended to the message, and with an empty second argument.
            Call Procedures.Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            ' On failure callers get an empty string, the same value as for an unknown code, so
            ' the result alone cannot tell the two cases apart.
            Get_Motivo_Ocorrencia_Sicredi = ""
        End Try

    End Function

End Class
