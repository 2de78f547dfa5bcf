' Turns a bank pre-validation error code into its description text through one lookup function on
' the partial class boleto. Each call builds a fresh local table of 242 entries, each written as
' "code description". It then scans every slot of the array and compares the trimmed input with
' the code token at the front of each entry. Nothing is cached or shared between calls. Any
' exception inside the function is passed to Trata_Erros together with the method's name, and the
' caller gets "", which is the same value it gets for an unknown code.
Partial Public Class boleto
    ''' <summary>
    ''' Maps a pre-validation code to its description. Ds_Erro, trimmed, is compared with the whole
    ''' code of each entry. The result is the matched entry's text from the space after its code on,
    ''' or "" when nothing matches or an exception is caught. For example, "01" returns " Tipo inválido do produto",
    ''' keeping the space that followed the code.
    ''' </summary>
    Public Function Get_Pre_Critica_Caixa_SIGCB(ByVal Ds_Erro As String) As String
        ' The Try covers both building the table and scanning it. Any exception from either step
        ' jumps to the Catch at the end, so the function never throws to its caller.
        Try
            ' An upper bound of 999 gives 1000 slots, 0 to 999. Only slots 1 to 242 are filled,
            ' and slot 0 and slots 243 to 999 stay Nothing, yet the loop still visits all of them.
            ' A new entry at an index above 999 would raise an out-of-range exception, which the
            ' Catch turns into "" for every input.
            Dim DSCritica(999) As String
            ' Retorno is first given a value after the table is built, and it stays "" unless some
            ' slot matches.
            Dim Retorno As String
            Dim x As Long
            ' Each entry starts with its code, then a space and the description. The lookup reads
            ' only this text and never the slot number. So the order of these assignments decides
            ' which entry wins when several share the same code.
            DSCritica(1) = "01 Tipo inválido do produto"
            ' Two-digit codes keep their leading zero. So input "2" matches nothing and returns
            ' "", while "02" and " 02 " both find this entry, because Trim only strips the spaces
            ' around the input.
            DSCritica(2) = "02 Nosso Número inválido/fora da faixa"
            DSCritica(3) = "03 Nosso Número não bate com o Cod. Beneficiário"
            DSCritica(4) = "04 Nosso Número inexistente na Cobrança Online"
            DSCritica(5) = "05 Não recebemos o título dentro do prazo"
            DSCritica(6) = "06 A modalidade de cobrança está inválida para essa carteira de Cobrança Online"
            DSCritica(7) = "07 Documento de pagamento inválido"
            ' Trailing spaces inside an entry are part of the returned text. Input "08" yields "
            ' Situação do documento já está enviada/liquidada " with a space at both ends, so
            ' callers that compare or display the result should not assume it is trimmed.
            DSCritica(8) = "08 Situação do documento já está enviada/liquidada "
            DSCritica(9) = "09 Base da carteira está bloqueada/inexistente"
            DSCritica(10) = "10 Nosso Número inválido (filler) on-line"
            DSCritica(11) = "11 NN repetido no movimento – 1ª ocorrência"
            DSCritica(12) = "12 NN repetido no movimento – 2ª ocorrência"
            DSCritica(13) = "13 Nº.doc.Alfanum.inválido "
            DSCritica(14) = "14 Carteira inválida"
            DSCritica(15) = "15 Tipo de id. do inscrito inválida"
            DSCritica(16) = "16 Número de inscrição do sacado inválido"
            DSCritica(17) = "17 Nome do sacado"
            DSCritica(18) = "18 Data de vencimento inválida "
            ' Code 21 is written again in slots 183 and 184, which are scanned later and overwrite
            ' this match. Input "21" therefore returns " Código do Limite diário tardio inválido "
            ' and never this text.
            DSCritica(19) = "19 Valor do título deve ser maior que zero"
            DSCritica(20) = "20 Código da moeda inválido "
            DSCritica(21) = "21 Espécie de título inválida"
            DSCritica(22) = "22 Data emissão do documento inválida "
            DSCritica(23) = "23 Taxa de juros por dia inválida"
            DSCritica(24) = "24 Código de instrução 1 inválido "
            DSCritica(25) = "25 Código de instrução 2 inválido"
            DSCritica(26) = "26 Prazo para Inst.1 inválido (menor que carteira ou não numérico)"
            DSCritica(27) = "27 Tipo de impressão inválido (não C/S)"
            DSCritica(28) = "28 Código de multa inválido"
            DSCritica(29) = "29 Valor da multa inválido"
            DSCritica(30) = "30 Data de juros de multa inválido"
            DSCritica(31) = "31 Id. de emissão de papeleta inválido"
            DSCritica(32) = "32 Valor do abatimento inválido"
            DSCritica(33) = "33 Data para concessão do desconto 1 inválido"
            DSCritica(34) = "34 Valor do desconto 1 inválido"
            DSCritica(35) = "35 Data para concessão do desconto 2 inválido"
            DSCritica(36) = "36 Desconto 2 não informado "
            DSCritica(37) = "37 Data do desconto por dia de antecip. inválido"
            DSCritica(38) = "38 Valor do desconto por dia de antecip. inválido"
            DSCritica(39) = "39 Valor do IOF inválido"
            DSCritica(40) = "40 Percentual Valor Mínimo para recebimento parcial inválido"
            DSCritica(41) = "41 Tipo de moeda de cobrança inválido"
            ' The run of spaces after "CEP inválido" is returned as is for input "42".
            DSCritica(42) = "42 CEP inválido           "
            DSCritica(43) = "43 Domicilio de Email inválido"
            ' Slot 182 reuses code 44 and is checked later, so input "44" returns slot 182's text
            ' rather than this one.
            DSCritica(44) = "44 Inst.176 deve ser ““Não Protestar”” para Cart.21"
            DSCritica(45) = "45 Carteira não permite o uso de multa"
            DSCritica(46) = "46 Para IOF Alíquota o valor informado zerado"
            DSCritica(47) = "47 Após IOF, usar CEP do sacado no padrão"
            DSCritica(48) = "48 IOF diário (na CaixaSeguros)"
            DSCritica(49) = "49 Faltam informações sobre pagamento parcial"
            DSCritica(50) = "50 Crítica de negócio - % repasse parcial invalido"
            DSCritica(51) = "51 % para repasse parcial obrigatório"
            DSCritica(52) = "52 Carteira 21 é inválida com PF ou D"
            DSCritica(53) = "53 Aval não bate"
            DSCritica(54) = "54 Qtd de telefones inválida"
            DSCritica(55) = "55 Dados Titulares registro 0 inválidos para Carteira/Tipo de Título"
            DSCritica(56) = "56 Data da multa não esta preenchida "
            DSCritica(57) = "57 Data da multa é inválida"
            DSCritica(58) = "58 A taxa de multa precisa ser maior que Zero"
            DSCritica(59) = "59 Data de Juros inválida "
            DSCritica(60) = "60 Taxa de Juros inválida"
            DSCritica(61) = "61 Instrução já cadastrada"
            DSCritica(62) = "62 Dias de antecedência para protesto inválido"
            DSCritica(63) = "63 Proibido o uso desta instrução"
            DSCritica(64) = "64 Instrução de baixa e título é protestado"
            DSCritica(65) = "65 Uso da 10 só é permitida para cart 24 e 26"
            DSCritica(66) = "66 Faltam as 15 à 17 para a inst. 85"
            DSCritica(67) = "67 Faltam as 18 à 21 para a inst. 85"
            DSCritica(68) = "68 Impossível alterar inst. de ID do cadastro"
            DSCritica(69) = "69 Inválida já que título bloqueado não protesta"
            DSCritica(70) = "70 Inst. 37 apenas para carteira 21"
            DSCritica(71) = "71 Inst. inválida para carteira"
            DSCritica(72) = "72 Inst. 06 apenas para título em aberto ou vencido"
            DSCritica(73) = "73 Inst. 06 pressupoe carteira 21 e documento 01"
            DSCritica(74) = "74 Carteira não permite o uso de desconto"
            DSCritica(75) = "75 Modalidade de cobrança do título é inválida"
            DSCritica(76) = "76 Carteira não permite o uso de juros"
            DSCritica(77) = "77 Não existe juros de mora (após inst. 06)"
            DSCritica(78) = "78 Inst. 06 inválida para tipo de moeda"
            DSCritica(79) = "79 Inst. 06 inválida (Natureza do Documento)"
            DSCritica(80) = "80 Inst. 06 só p/carteira 21 e modalidade 02"
            DSCritica(81) = "81 Para Instrução 35, Carteira deve ser <> 21"
            DSCritica(82) = "82 Para Instrução 35, Valor inválido"
            DSCritica(83) = "83 IOF ASSINATURA INVÁLIDO"
            DSCritica(84) = "84 Para Instrução 35, Informar a taxa de multa"
            DSCritica(85) = "85 Inst. 11 e 81 válidas apenas para protesto"
            ' Slot 174 reuses code 87, and as the later match it replaces this entry's text in the
            ' result for input "87".
            DSCritica(86) = "86 Essa instrução deve ser enviada via Internet"
            DSCritica(87) = "87 Essa instrução não é permitida via Internet"
            DSCritica(88) = "88 Não houve dias de antecedência para o protesto"
            DSCritica(89) = "89 Valor da taxa inválido"
            DSCritica(90) = "90 Carteira 21 para inst.06 tipo moeda deve ser 09 ou 00"
            DSCritica(91) = "91 Instrução de baixa e título já foi baixado"
            DSCritica(92) = "92 Instrução de baixa e houve pagamento"
            DSCritica(93) = "93 Instrução de alteração inválida já que título baixado"
            DSCritica(94) = "94 Inst. 09 somente p/serviço de protesto"
            DSCritica(95) = "95 Carteira inexistente ou cobrança índice 20"
            DSCritica(96) = "96 Carteira inválida para a modalidade do produto"
            DSCritica(97) = "97 Carteira 24 não permite a inst. 20"
            DSCritica(98) = "98 Valor do IOF não permitido no on-line"
            DSCritica(99) = "99 Instrução de baixa e sem data de emissão"
            ' Three-digit codes start here. The comparison takes the whole token before the first
            ' space, so "100" and "10" stay distinct: input "100" compares equal only where the
            ' token is exactly "100".
            DSCritica(100) = "100 Instrução de alteração de abatimento"
            DSCritica(101) = "101 Instrução de alteração de %IOF"
            DSCritica(102) = "102 Instrução de alteração de ID de emissão da papeleta"
            DSCritica(103) = "103 Instrução de alteração de EMAIL de sacado"
            DSCritica(104) = "104 Instrução de alteração prev/def"
            DSCritica(105) = "105 Instrução de alteração de juros para isento"
            DSCritica(106) = "106 Instrução de alteração de percentual para valor inválido"
            DSCritica(107) = "107 Instrução de alteração de nome do sacado"
            DSCritica(108) = "108 Instrução de alteração completar nome do sacado"
            DSCritica(109) = "109 Bloqueado pagto parcial carteira 14 on-line"
            DSCritica(110) = "110 Funcionalidade não disp on-line carteira 14"

            ' The blank lines only group entries visually. The slot numbers continue without a
            ' gap, so every index from 1 to 242 holds an entry.
            DSCritica(111) = "111 Bloq pgt parcial carteira 14 on-line "
            DSCritica(112) = "112 Funcionalidade não disp on-line carteira 14 "
            DSCritica(113) = "113 Moeda Inválida para carteira 14 on-lineMoeda Inválida para carteira 14 on-line "
            DSCritica(114) = "114 Inst cad 2x na mesma data on-line "

            DSCritica(115) = "115 Já existe pagamento parcial"
            DSCritica(116) = "116 Aceitar Pagamento parcial só permitido para carteiras diferentes de 21"

            DSCritica(117) = "117 Inst. data de vencimento invalida para carteira 21"
            DSCritica(118) = "118 Taxa invalida para % de pagamentos parciais"
            DSCritica(119) = "119 Data de vencimento inválida para o Produto 020"
            DSCritica(120) = "120 Carteira inválida para ID do contrato"

            DSCritica(121) = "121 Carteira Obrigatória"
            DSCritica(122) = "122 Opção Inválida para dias de protesto no caso de Inst de Protesto"
            ' Worked trace for input "123": InStr finds the first space at position 4, so
            ' Mid(entry, 1, 3) gives "123", which equals the input. Mid(entry, 4, Len) then
            ' returns " Caracter especial inválido no endereço do sacado".
            DSCritica(123) = "123 Caracter especial inválido no endereço do sacado"
            DSCritica(124) = "124 Preenchimento Obrigatório - Endereço do Sacado"
            DSCritica(125) = "125 Caracteres especiais inválido nos campos referentes à mensagem"
            DSCritica(126) = "126 Campo mensagem excede o numero de caracteres determinado "
            DSCritica(127) = "127 Caracter especial inválido no endereço do Sacador Avalista"
            DSCritica(128) = "128 Campo obrigatório para Sacador Avalista (nome, endereço ID do Cadastro "
            DSCritica(129) = "129 Faixa de CEP inválida "
            DSCritica(130) = "130 Notificação não permitida para carteira Prazo fixo"

            DSCritica(131) = "131 Situação Invalida do Cadastro na entrada "
            DSCritica(132) = "132 Erro ao efetuar a consulta de dados cadastrais"

            DSCritica(133) = "133 Cód Instr 351 somente para carteiras 18 e 20 "
            DSCritica(134) = "134 Moeda Inválida para carteiras 18 e 20 "
            DSCritica(135) = "135 Carteira inv. ou não cadastrada para o cod benef "
            DSCritica(136) = "136 Cod Instr 350 Inválido para Cart "

            DSCritica(137) = "137 Tipo pagto parcial inválido"
            DSCritica(138) = "138 % pagto parcial inválido"
            DSCritica(139) = "139 Acrescimos não preenchidos"

            DSCritica(140) = "140 Doc digitável já em utilização."
            DSCritica(141) = "141 Sacador Avalista inválido"
            DSCritica(142) = "142 Opção de msg de acréscimos invalida"
            DSCritica(143) = "143 Variação cambial nas carteiras 18 e 20 quando documento tem variação cambial "
            DSCritica(144) = "144 Alteração de vencimento não permitida para títulos com variação cambial "

            DSCritica(145) = "145 Rateio de crédito não permitido para títulos com moeda variável "
            DSCritica(146) = "146 Titulos com variação cambial permitidos apenas nas carteiras 18, 20, 21 e 74 "

            DSCritica(147) = "147 Titulos com variação cambial não permitidos ao Sacador Avalista (para carteira diferente de 24, 34 e 35)"
            DSCritica(148) = "148 Cód. de variação de moeda inválido  "
            DSCritica(149) = "149 Titulos com variação cambial só podem ter carteira 21 com índice ‹20›"
            DSCritica(150) = "150 Titulos com variação cambial só permitido no Sigcb ‹on-line › "
            DSCritica(151) = "151 Fora de deram limites  "
            DSCritica(152) = "152 Invalido pois o rateio de credito esta ativo"
            DSCritica(153) = "153 Moeda RDC no Hibrido não é permitido no Sinco "
            DSCritica(154) = "154 pagamento de juros e multas inválido para titulo moeda real"
            DSCritica(155) = "155 pagamento de juros e multas inválido para titulo com moeda variável "
            DSCritica(156) = "156 Rateio só permitido com carteira 21 na modalidade 02 "
            DSCritica(157) = "157 Modalidade de cobrança inválida na emissão on-line "
            ' Every entry from 1 to 158 carries its own slot number as its code, so before this
            ' point slot and code agree.
            DSCritica(158) = "158 Inconsistência nos Dados UDR "

            ' The token before this entry's first space contains letters. Only input whose trimmed
            ' form equals that exact token can match it, and input "159" finds no entry and
            ' returns "".
            DSCritica(159) = "2after1 Registro vinculado (altera) veio antes do utilizado (inclui) - utilizar variável Tr_Contador."
            ' From slot 160 to slot 162, the code again equals the slot number.
            DSCritica(160) = "160 CNPJ não cadastrado ou Inválido"
            DSCritica(161) = "161 Limite de CNPJ´s rateados atingidos"
            DSCritica(162) = "162 Soma dos % invalida, deve ser 100%"
            ' From here on, the code in the text no longer equals the slot number, and three-digit
            ' codes appear. The whole code takes part in the comparison, so "411" does not
            ' collide with slot 41.
            DSCritica(163) = "411 Parcelamento Bloqueado para produto 001"
            DSCritica(164) = "509 Cod Num/Cod Barras-Num do Tit nao Compatível"
            DSCritica(165) = "510 Cod Num/Cod Barras Cod Bco invalido Compatível"
            DSCritica(166) = "511 Cod Num/Cod Barras moeda diferente de Reais"
            DSCritica(167) = "512 Cod Num/Cod Barras Identificativo Ausente"
            DSCritica(168) = "513 Cod Num/Cod Barras Identificativo diferente de Reais"
            ' The codes past slot 162 are not in ascending order. Order affects only which entry
            ' wins among equal codes, and none of the three-digit codes here repeats another
            ' entry's code, so moving them would not change any result.
            DSCritica(169) = "429 DV Inválido no Cod Barras (PJBanking)"
            DSCritica(170) = "418 Cod.Barras ENT.SIGCB incompatível com o Tit"
            DSCritica(171) = "419 Registro divergente do Header do Lote"
            DSCritica(172) = "420 Cod Ins canc.baixa,VR baixa via entrada titulos difere"
            DSCritica(173) = "421 Ag/Cta desp tem GR-complementar"
            ' This two-digit code duplicates slot 87. Because a later match overwrites Retorno,
            ' input "87" returns " Informações Obrigatórias do Cedente não Cadastradas".
            DSCritica(174) = "87 Informações Obrigatórias do Cedente não Cadastradas"
            DSCritica(175) = "422 Seq quant difere pagto entrada recebido entrada por titulo"
            DSCritica(176) = "423 Entrada de moeda diferente de R$ bloqueada"
            DSCritica(177) = "424 Num do Título Doc Deb CPMF Inconsistente"
            DSCritica(178) = "425 Num do Título Doc Deb inconsistente"
            DSCritica(179) = "426 Empresa não cadastrada para DAC ou tipo de limite diário inválido para a cartcustomer"
            DSCritica(180) = "427 Nº do doc pagto e valor cobrado inconsistente – SISDEB"
            DSCritica(181) = "428 Limite DAC excedido"
            ' For the same reason as slot 174, this entry and not slot 44 is what input "44"
            ' returns: " Área do Inst sel/Código não existe conteúdo".
            DSCritica(182) = "44 Área do Inst sel/Código não existe conteúdo"
            ' Slots 183 and 184 hold identical text with code 21, and slot 184 is the final match
            ' for "21". Deleting either one leaves the result unchanged. Deleting both makes "21"
            ' return slot 21's text again.
            DSCritica(183) = "21 Código do Limite diário tardio inválido "
            DSCritica(184) = "21 Código do Limite diário tardio inválido "
            DSCritica(185) = "401 Cartcustomer não permite protesto"
            DSCritica(186) = "402 Nosso Número com quant inválida"
            DSCritica(187) = "404 Nro de linhas e n.de cópias inválidas"
            DSCritica(188) = "406 Tipo nosso Número inválido para convênio "
            DSCritica(189) = "407 Título Caucionado "
            DSCritica(190) = "408 Campo bloqueado no Alterando (TR 005B)"
            DSCritica(191) = "410 Erro no bloqueio / desbloq (TR 005B)"
            DSCritica(192) = "412 Seqncia dos eventos incorreta (TR 028/029)"
            DSCritica(193) = "413 Exceção de entrada DUPLICATA-SERVIÇO para empresa de cartão bloqueada (TR 008)"
            DSCritica(194) = "447 Cálculo Tarifa - Moeda inválida"
            DSCritica(195) = "430 Saque Convênio – Convênio desabilitado"
            DSCritica(196) = "439 CNPJ informado divergente com o CNPJ do cedente"
            DSCritica(197) = "440 Cod Ag Centraliz Inconsistente"
            DSCritica(198) = "514 Cod Num/Cod Barras Dig Verificador Inconsistente"
            DSCritica(199) = "515 Cod Num/Cod Barras Fator Vencimento Inconsistente"
            DSCritica(200) = "516 Cod Num/Cod Barras Valor Inconsistente"
            DSCritica(201) = "517 Cod Num/Cod Barras Campo Livre Inconsistente"
            ' Codes 321 to 323 sit between 868 and 872. Since no other entry uses these codes,
            ' their position in the array has no effect on the lookup.
            DSCritica(202) = "518 Cod Num/Cod Barras Campo Livre/fator de vencimento inexistente"
            DSCritica(203) = "519 Número bloqueto inválido (Pareto)"
            DSCritica(204) = "520 Código barras duplicado"
            DSCritica(205) = "521 Titulo com vencto circulante vencido"
            DSCritica(206) = "804 Erro na Incl/Alter/Consult/Exlusao rateio/desc/faixa"
            DSCritica(207) = "805 Esp. Doc não Permite o uso de desconto"
            DSCritica(208) = "806 Faixa de data inválida – limite de 99 dias"
            DSCritica(209) = "810 Cod. controle inválido"
            DSCritica(210) = "811 Selic advento Invalido"
            DSCritica(211) = "812 Selic Advento inválido conforme Vencimento"
            DSCritica(212) = "813 Selic Advento inválido conforme Registro"
            DSCritica(213) = "850 Cleaning usado para produzir outputto BRE"
            DSCritica(214) = "851 Paudepato nunca usado pelo juror sigcb–Yorked corporationcomcliente345Cadastro"
            DSCritica(215) = "852 Seq. sistêmica di não existente para o cpf"
            DSCritica(216) = "853 Total Cob não enviado ou quant inválida"
            DSCritica(217) = "854 SISDEB Todas empresas com pagto duplicados"
            DSCritica(218) = "855 SISDEB Cadast Inexistente no Pagto Duplicado"
            DSCritica(219) = "856 SISDEB ValorPSC Inexistente no Pagto Duplicado"
            DSCritica(220) = "857 SISDEB Endereço do Sacado Incompleto"
            DSCritica(221) = "858 SISDEB Empresa Divergente em registros altera/exclui"
            DSCritica(222) = "859 SISDEB Seq Pagto divergente em registros altera/exclui"
            DSCritica(223) = "860 SISDEB CPF divergente em registros altera/exclui"
            DSCritica(224) = "861 SISDEB Cod Pagto VRBase divergente em registro altera/exclui"
            DSCritica(225) = "862 SISDEB NroPrest divergente em registro altera/exclui"
            DSCritica(226) = "863 SISDEB Dif Cadast entre Select e Pagto (Altera/Exclui)"
            DSCritica(227) = "864 SISDEB Erro de referência de pagto altera/exclui"
            DSCritica(228) = "865 SISDEB Erro em nume de prestção 1+ para amortizações"
            DSCritica(229) = "866 SISDEB Cadastro já realizado anteriormente"
            DSCritica(230) = "867 SISDEB CPF já cadastrado na operação definitiva"
            DSCritica(231) = "868 SISDEB Multiplicidade da aplicação atual"
            DSCritica(232) = "321 SISDEB Multiplicidade em aplicações anteriores"
            DSCritica(233) = "322 SISDEB Saldo do Pagto menor que amortizacao"
            DSCritica(234) = "323 SISDEB Quantidade de aplicações maior que 'paudemarin'"
            DSCritica(235) = "872 Crítica de preenchimento ou dado divergente com arq base"
            DSCritica(236) = "873 Conta Vinculacao digitada não corresponde a do Balance"
            DSCritica(237) = "874 Modalidade do Balance não Permite Financ/Cap Giro"
            DSCritica(238) = "875 Data do último ProRating manual incorreta"
            DSCritica(239) = "876 CNPJ diferente do Balance cadastrado"
            DSCritica(240) = "877 Rel Enc Soc Corpor Cad no sistema de dist CGC Princ"
            DSCritica(241) = "883 Cam-Opção Calcem não permite Transf Automáticas"
            DSCritica(242) = "885 Valor maior q valor Chq ‹apenas para titulo de cobrança câmbio regerartebv›"

            Retorno = ""

            ' The loop never exits early. All 1000 slots are checked, and each match overwrites
            ' the previous one, so the last matching entry in array order is returned. For
            ' example, input "10" matches only slot 10, since slots 100 to 109 have other codes.
            For x = 0 To (DSCritica.Length - 1)
                ' VB string comparison treats Nothing as equal to "". An empty or Nothing Ds_Erro
                ' therefore matches the unfilled slots, and Mid yields "" for them, so the result
                ' is "". A code found in no entry also yields "".
                If Trim(Ds_Erro) = Mid(DSCritica(x), 1, InStr(DSCritica(x) & " ", " ") - 1) Then
                    ' The length given, Len of the whole entry, is longer than what remains after
                    ' the code. Mid just returns the rest of the string. The result therefore
                    ' starts right after the code, with the separating space.
                    Retorno = Mid(DSCritica(x), InStr(DSCritica(x) & " ", " "), Len(DSCritica(x)))
                End If
            Next
            ' Retorno holds the text of the last matching slot. When no code matched, it holds the
            ' "" set before the loop, so an unknown code and an empty input both give "".
            Return Retorno

        Catch ex As Exception
            ' The message handed on is the exception text, then " - ", then the running method's
            ' name from reflection, "Get_Pre_Critica_Caixa_SIGCB". The second argument is passed
            ' as "".
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            ' Returning "" here means the caller receives the same value for a failure as for a
            ' code absent from the table, and cannot tell the two apart from the result alone.
            Return ""
        End Try
    End Function


End Class
