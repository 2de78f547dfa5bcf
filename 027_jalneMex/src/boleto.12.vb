' Maps a numeric position and a document type to a fixed descriptive text for an occurrence
' reason, by filling a local array of up to 201 strings and returning the slot at that position.
' The document type picks which table is filled: 1 selects one set of entries, and every other
' value selects a second, sparser set. The position is the array index, not the code printed
' inside the text. No state is kept between calls, because the table is rebuilt on each call. An
' index outside the array is caught and reported through Trata_Erros, and the method then returns
' an empty string.
Partial Public Class boleto


	''' <summary>
	''' Nr_Posicao arrives as text. It is converted implicitly to an array index only at the final
	''' return. Any Long value is accepted for Nr_Tipo_Documento, but only the value 1 is treated
	''' specially.
	''' </summary>
	Public Function Get_Motivo_Ocorrencia_HSBC(ByVal Nr_Posicao As String, ByVal Nr_Tipo_Documento As Long) As String
		Try
			' Non-numeric or empty text is replaced by 0 so the later conversion to an index
			' cannot fail on format. Slot 0 is never assigned in either table, so such input
			' returns Nothing rather than a description.
			If Not IsNumeric(Nr_Posicao) Then
				Nr_Posicao = 0
			End If

			' The upper bound is 200, so valid indexes are 0 through 200. A numeric position such
			' as "250" or "-1" passes the IsNumeric check but throws at the return, and the Catch
			' block then yields "".
			Dim Motivos(200) As String

			' The array starts empty on every call, so any slot not assigned by the chosen branch
			' stays Nothing. Callers therefore receive Nothing, not "", for unlisted positions
			' within range.
			Select Case Nr_Tipo_Documento

				' This branch fills slots 1 through 99 consecutively, leaving 0 and 100–200 unset.
				' Its texts begin with a space, while the other branch's texts do not, so the same
				' code number comes back formatted differently depending on the document type.
				Case 1

					' The same text is stored at several positions. For example, " 01-CONTINUACAO
					' ACATADA" appears at 1, 4, 85 and 99, and " 20-CANCELAMENTO DE EMBARGO"
					' appears at seven slots. A lookup by position therefore cannot be reversed to
					' a unique slot from the text.
					Motivos(1) = " 01-CONTINUACAO ACATADA"
					Motivos(2) = " 93-PERIODO DE CIRCULACAO"
					Motivos(3) = " 94-PERIODO DE  CIRCULACAO"
					Motivos(4) = " 01-CONTINUACAO ACATADA"
					Motivos(5) = " 16-ALTERACAO DE PRAZO DE PROTESTO"
					Motivos(6) = " 17-ALTER. NUM. DESTINO BOLETOS"
					Motivos(7) = " 18-SUSTACAO DE PROTESTO ATE 24 H"
					Motivos(8) = " 19-INSTR. EMBARGO FASE LITIGIO"
					Motivos(9) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(10) = " 91-PEDIDO DE DEVOLVICAO CAPAS"
					Motivos(11) = " 92-ENCERRAR CARTEIRA"
					Motivos(12) = " 93-PERIODO DE CIRCULACAO"
					Motivos(13) = " 94-PERIODO DE  CIRCULACAO"
					Motivos(14) = " 02-PEDIDO DE BAIXA"
					Motivos(15) = " 03-INST. DE NAO PROTESTAR"
					Motivos(16) = " 04-INST. DE NAO COBRAR JUROS"
					Motivos(17) = " 05-ALTERACAO DE PRAZO"
					Motivos(18) = " 06-ALTERACAO DE VALOR"
					' Slots 35, 43, 56, 70, 72 and 80 carry no leading code. Each one continues
					' the wording of the slot just before it, so a caller asking for one position
					' receives only half of that pair.
					Motivos(19) = " 07-DISPENSAR JUROS"
					Motivos(20) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(21) = " 10-ALTERACAO APELIDO DO SACADO"
					Motivos(22) = " 13-ALTERACAO RAZAO SOCIAL DO CEDENTE"
					Motivos(23) = " 08-ENCAMINHAR P/ PROTESTO"
					Motivos(24) = " 14-ALTERACAO DO ENDERECO DO CEDENTE"
					Motivos(25) = " 09-SUSTACAO DE PROTESTO"
					Motivos(26) = " 10-ALTERACAO DE APELIDO DO SACADO"
					Motivos(27) = " 11-INCLUSAO DE SACADO SACADOR"
					Motivos(28) = " 12-EXCLUSAO DE SACADO SACADOR"
					Motivos(29) = " 13-ALTERACAO DE RAZAO SOCIAL"
					Motivos(30) = " 14-ALTERACAO DO ENDERECO DO CEDENTE"
					Motivos(31) = " 15-CANCELAMENTO DE PROTESTO"
					Motivos(32) = " 16-ALTERACAO DO PRAZO DE PROTESTO"
					Motivos(33) = " 21-CANCELAMENTO DE NEGATIVACAO"
					Motivos(34) = " 25-ENCERRAR INTERFERENCIA NR. CONTR"
					Motivos(35) = "   A CONTA DO SACADO"
					Motivos(36) = " 29-ALTERACAO DE ENDERECO DO SACADO"
					Motivos(37) = " 91-PEDIDO DE DEVOLVICAO DE CAPAS"
					Motivos(38) = " 92-ENCERRAR CARTEIRA"
					Motivos(39) = " 94-PERIODO DE CIRCULACAO"
					Motivos(40) = " 10-ALTERACAO APELIDO DO SACADO"
					Motivos(41) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(42) = " 25-ENCERRAR INTERFERENCIA NR. CONTR"
					Motivos(43) = "   A CONTA DO SACADO"
					Motivos(44) = " 02-PEDIDO DE BAIXA"
					Motivos(45) = " 03-INSTRUCAO P/ NAO PROTESTAR"
					Motivos(46) = " 04-INSTRUCAO P/NAO COBRAR JUROS"
					Motivos(47) = " 05-ALTERACAO DE PRAZO"
					Motivos(48) = " 06-ALTERACAO DE VALOR"
					Motivos(49) = " 07-DISPENSAR JUROS"
					Motivos(50) = " 91-PEDIDO DE DEVOLVICAO DE A ALTERACAO DE NUMERO DO TITULO DESTINO DE DEBITO"
					Motivos(51) = " 92-ENCERRAR CARTEIRA"
					Motivos(52) = " 93-PEDIDO DE INCLUSAO"
					Motivos(53) = " 94-PEDIDO DE EXCLUSAO"
					Motivos(54) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(55) = " 25-ENCERRAR INTERFERENCIA NR.CONTRA O ENDERECO"
					Motivos(56) = "  A CONTA DO SACADO"
					Motivos(57) = " 98-PEDIDO DE ALTERACAO DE DATA DE VENCIMENTO"
					Motivos(58) = " 30-NEGATIVADO ('NOVO STATUS')"
					Motivos(59) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(60) = " 18-SUSTACAO DE PROTESTO ATE 24 H"
					Motivos(61) = " 19-IEF"
					Motivos(62) = " 20-CANCELAMENTO DE IEF"
					Motivos(63) = " 93-PERIODO DE CIRCULACAO"
					Motivos(64) = " 94-PERIODO DE  CIRCULACAO"
					Motivos(65) = " 92-ENCERRAR CARTEIRA"
					Motivos(66) = " 21-CANCELAMENTO DE NEGATIVACAO"
					Motivos(67) = " 22-CADASTRO DE ENDERECO DE E-MAIL"
					Motivos(68) = " 24-CANCELAMENTO DE ENDERECO DE E-MAIL"
					Motivos(69) = " 25-ENCERRAR INTERFERENCIA NR.CONTR"
					Motivos(70) = "    A CONTA DO SACADO"
					Motivos(71) = " 26-ENCERRAR INTERFERENCIA NR.CONTR"
					Motivos(72) = "  A CONTA DO SACADO C/ ESP. PERIODO"
					Motivos(73) = " 27-ALTER. TIPO DE MULTA,MUL/JUR/COBRANCA"
					Motivos(74) = " 28-ALTER. DATA DE INICI. MORA E JUROS DE MORA/COB"
					Motivos(75) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(76) = " 29-ALTERAR ENDERECO DO SACADO"
					Motivos(77) = " 91-DEVOLUCAO DE CAPAS"
					Motivos(78) = " 20-CANCELAMENTO DE EMBARGO"
					Motivos(79) = " 43-ALTERAR PERIOCIDADE DE COBRAN. MENSAL/QUINZENAL/OUTRA"
					Motivos(80) = "    QUINZENA/SEMANAL"
					Motivos(81) = " 92-ENCERRAR CARTEIRA"
					Motivos(82) = " 94-PERIODO DE CIRCULACAO"
					Motivos(83) = " 95-DADOS INSUFICIENTES"
					Motivos(84) = " 03-INST. DE NAO PROTESTAR"
					Motivos(85) = " 01-CONTINUACAO ACATADA"
					Motivos(86) = " 04-INST. DE NAO COBRAR JUROS"
					Motivos(87) = " 02-PEDIDO DE BAIXA"
					Motivos(88) = " 05-ALTERACAO DE PRAZO"
					Motivos(89) = " 06-ALTERACAO DE VALOR"
					Motivos(90) = " 07-DISPENSAR JUROS"
					Motivos(91) = " 10-ALTERACAO DE APELIDO DO SACADO"
					Motivos(92) = " 11-INCLUSAO DE SACADO SACADOR"
					Motivos(93) = " 12-EXCLUSAO DE SACADO SACADOR"
					Motivos(94) = " 13-ALTERACAO DE RAZAO SOCIAL"
					Motivos(95) = " 14-ALTERACAO DE ENDERECO CEDENTE"
					Motivos(96) = " 08-ENCAMINHAR PARA PROTESTO"
					Motivos(97) = " 09-SUSTACAO DE PROTESTO"
					Motivos(98) = " 16-ALTERACAO DO PRAZO DE PROTESTO"
					Motivos(99) = " 01-CONTINUACAO ACATADA"

				' This branch covers every document type other than 1, including 0 and negative
				' values. It leaves gaps: 14, 20, 21, 41, 52–57, 61–69, 71, 72, 74, 77–79, 86, 88,
				' 92–95, 101–111, 113, 146–150 and 152–200 stay Nothing.
				Case Else
					' Position and printed code diverge here. For example, with a document type of
					' 2, position "3" returns "04-COMPLEMENTO VALOR" and position "23" returns
					' "34-DATA PAGAMENTO ANTES DO VENCIMENTO".
					Motivos(1) = "01-TIPO DE DOCUMENTO"
					Motivos(2) = "02-DATA EMISSAO"
					Motivos(3) = "04-COMPLEMENTO VALOR"
					Motivos(4) = "05-DIGITO VERIF. AUTORIZ."
					Motivos(5) = "06-TAXA VALOR MOEDA"
					Motivos(6) = "07-CAMPO COMPL.ESPECIFICO"
					Motivos(7) = "08-COND. ENVIO CARTAO"
					Motivos(8) = "10-CIDADE/UF/CEP DO SACADO TAMANHO INVALIDO"
					Motivos(9) = "11-UF DO SACADO INVALIDO"
					Motivos(10) = "12-CPF/CNPJ DO SACADO"
					Motivos(11) = "13-NOME DO SACADO"
					Motivos(12) = "14-ENDERECO DO SACADO"
					Motivos(13) = "15-CIDADE/UF/CEP DO SACADO"
					Motivos(15) = "17-DATA EMISSAO"
					Motivos(16) = "18-DATA VENCIMENTO"
					Motivos(17) = "19-ORIENTACAO ENVIO POSTAL"
					Motivos(18) = "20-TIPO/NR INSCR SACADO"
					Motivos(19) = "21-TIPO/NR INSCR CEDENTE"
					Motivos(22) = "23-AUSENCIA DO NUMERO DO DOCUMENTO"
					Motivos(23) = "34-DATA PAGAMENTO ANTES DO VENCIMENTO"
					Motivos(24) = "41-TIPO DE MOEDA INVALIDA"
					Motivos(25) = "97-JUROS VENCTO ACIMA VALOR TITULO"
					Motivos(26) = "98-DEVOLUCAO VENCTO ACIMA VALOR TITULO"
					Motivos(27) = "99-DATA DEVOLUCAO MENOR QUE EMISSAO"
					Motivos(28) = "01-TIPO DE DOCUMENTO"
					Motivos(29) = "02-DATA EMISSAO"
					Motivos(30) = "12-CPF/CNPJ DO SACADO"
					Motivos(31) = "13-NOME DO SACADO"
					Motivos(32) = "23-AUSENCIA DO NUMERO DO DOCUMENTO"
					Motivos(33) = "24-INCLUSAO TITULO ACATADA SEM REGISTRO"
					Motivos(34) = "26-CADASTRO DUPLICADO"
					Motivos(35) = "01-TIPO DE DOCUMENTO"
					Motivos(36) = "02-DATA EMISSAO"
					Motivos(37) = "04-COMPLEMENTO VALOR"
					Motivos(38) = "05-DIGITO VERIF. AUTORIZ."
					Motivos(39) = "06-TAXA VALOR MOEDA"
					Motivos(40) = "07-CAMPO COMPL.ESPECIFICO"
					Motivos(42) = "10-CIDADE/UF/CEP DO SACADO TAMANHO INVALIDO"
					Motivos(43) = "11-UF DO SACADO INVALIDO"
					Motivos(44) = "12-CPF/CNPJ DO SACADO"
					Motivos(45) = "13-NOME DO SACADO"
					Motivos(46) = "14-ENDERECO DO SACADO"
					Motivos(47) = "15-CIDADE/UF/CEP DO SACADO"
					Motivos(48) = "16-DATA VALOR"
					Motivos(49) = "17-DATA EMISSAO"
					Motivos(50) = "18-DATA VENCIMENTO"
					Motivos(51) = "19-ORIENTACAO ENVIO POSTAL"
					Motivos(58) = "41-TIPO DE MOEDA INVALIDA"
					Motivos(59) = "97-JUROS VENCTO >= VALOR TITULO"
					Motivos(60) = "98-DEVOLUCAO VENCTO >= VALOR TITULO"
					Motivos(70) = "11-UF DO SACADO INVALIDO"
					Motivos(73) = "14-ENDERECO DO SACADO"
					Motivos(75) = "16-DATA VALOR"
					Motivos(76) = "17-DATA EMISSAO"
					Motivos(80) = "21-TIPO/NR INSCR CEDENTE"
					Motivos(81) = "2A-COD DO CLIENTE NO BANCO"
					Motivos(82) = "22-AGENCIA CONTA COBRANCA"
					Motivos(83) = "23-AUSENCIA DO NUMERO DO DOCUMENTO"
					Motivos(84) = "25-INCLUSAO TITULO ACATADA"
					Motivos(85) = "28-INCLUSAO ACATADA EM C/GARANTIDA"
					Motivos(87) = "34-DATA PAGAMENTO ANTES DO VENCIMENTO"
					Motivos(89) = "48-CODIGO DO BANCO DESTINO INVALIDO"
					Motivos(90) = "97-JUROS VENCTO >= VALOR TITULO"
					Motivos(91) = "98-DEVOLUCAO VENCTO >= VALOR TITULO"
					Motivos(96) = "07-CAMPO COMPL.ESPECIFICO"
					Motivos(97) = "34-DATA PAGAMENTO ANTES DO VENCIMENTO"
					Motivos(98) = "12-CPF/CNPJ DO SACADO"
					Motivos(99) = "13-NOME DO SACADO"
					Motivos(100) = "22-AGENCIA CONTA COBRANCA"
					' From 112 upward, the texts only echo their own slot number instead of a code
					' and description. Positions 112 to 145 and 151 are the only ones filled
					' beyond 100.
					Motivos(112) = "MOTIVO 112"
					Motivos(114) = "MOTIVO 114"
					Motivos(115) = "MOTIVO 115"
					Motivos(116) = "MOTIVO 116"
					Motivos(117) = "MOTIVO 117"
					Motivos(118) = "MOTIVO 118"
					Motivos(119) = "MOTIVO 119"
					Motivos(120) = "MOTIVO 120"
					Motivos(121) = "MOTIVO 121"
					Motivos(122) = "MOTIVO 122"
					Motivos(123) = "MOTIVO 123"
					Motivos(124) = "MOTIVO 124"
					Motivos(125) = "MOTIVO 125"
					Motivos(126) = "MOTIVO 126"
					Motivos(127) = "MOTIVO 127"
					Motivos(128) = "MOTIVO 128"
					Motivos(129) = "MOTIVO 129"
					Motivos(130) = "MOTIVO 130"
					Motivos(131) = "MOTIVO 131"
					Motivos(132) = "MOTIVO 132"
					Motivos(133) = "MOTIVO 133"
					Motivos(134) = "MOTIVO 134"
					Motivos(135) = "MOTIVO 135"
					Motivos(136) = "MOTIVO 136"
					Motivos(137) = "MOTIVO 137"
					Motivos(138) = "MOTIVO 138"
					Motivos(139) = "MOTIVO 139"
					Motivos(140) = "MOTIVO 140"
					Motivos(141) = "MOTIVO 141"
					Motivos(142) = "MOTIVO 142"
					Motivos(143) = "MOTIVO 143"
					Motivos(144) = "MOTIVO 144"
					Motivos(145) = "MOTIVO 145"
					Motivos(151) = "MOTIVO 151"
			End Select
			' The string index is converted to an integer here. A decimal text such as "2.5" is
			' numeric and rounds to a whole index rather than failing, and it then reads whatever
			' slot that rounding lands on.
			Return Motivos(Nr_Posicao)
		Catch ex As Exception
			' Any failure, typically an out-of-range index, is handed to Trata_Erros with the
			' message followed by the current method name on a new line. The function then returns
			' an empty string, which callers cannot tell apart from a stored empty entry.
			Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
			Return ""
		End Try
	End Function

End Class
