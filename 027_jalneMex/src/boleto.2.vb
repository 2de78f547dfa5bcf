' Turns an occurrence code from a bank return record into readable motive text. It builds a sparse
' lookup table for one occurrence group and indexes it with the code. Get_Motivo_Ocorrencia_Itau
' takes the group number in Nr_Posicao, which picks the Select Case branch that fills the table.
' It takes the code as text in Comando, which is converted to the index and also placed in front
' of the result. The table is rebuilt on every call, so calls share no state and can run in any
' order. A conversion or range failure is passed to Trata_Erros and produces an empty string.
Imports System.Drawing.Printing
Imports System.Drawing.Imaging.PixelFormat
Imports jalneMex.Boletos

Partial Public Class boleto

    ''' <summary>
    ''' Returns Comando followed directly by the text stored for it in the chosen group, with no
    ''' separator between them. A code the group does not define, or defines as an empty string,
    ''' returns Comando alone. For example, group 15 with Comando "14" returns "14", because branch
    ''' 15 never sets index 14.
    ''' </summary>
    Function Get_Motivo_Ocorrencia_Itau(ByVal Nr_Posicao As Long, ByVal Comando As String) As String
        ' Set on both the normal path and the error path before it reaches the single Return.
        Dim Retorno As String
        ' Bound 5000 gives indexes 0 to 5000, which covers the four-digit codes of groups 24 and
        ' 25; the largest is 3939. Every slot starts as Nothing, and only the chosen branch fills
        ' some of them.
        Dim sMotivo(5000) As String

        ' The Try covers both the table fill and the CInt conversion, so a bad Comando is handled
        ' in the Catch below and is not thrown to the caller.
        Try

            ' Only one branch runs. If Nr_Posicao matches none of the Case values, the whole table
            ' stays Nothing and the result is Comando alone.
            Select Case Nr_Posicao
                ' Group 3 uses one- and two-digit indexes. Gaps such as 6, 16, 17 or 20 stay
                ' Nothing, so those codes return just the code.
                Case 3 '*************************************** Entrada Titulo
                    ' Indexes 3 and 4 hold the same text, so those two codes give the same result
                    ' apart from the code prefix.
                    sMotivo(3) = "Rejeição do débito automático com justificativa instituição bancária emitente"
                    sMotivo(4) = "Rejeição do débito automático com justificativa instituição bancária emitente"
                    sMotivo(5) = "Rejeição do débito automático por não participante do sistema de compensaçao do destinatário"

                    sMotivo(7) = "Agendado ou valido para proximo dia util"
                    sMotivo(8) = "Sacado alega que nao recebeu o produto"
                    sMotivo(9) = "Comprador devolveu o produto ao remetente"
                    sMotivo(10) = "Sacado alega compra por telefone ou fora do estabelecimento"

                    sMotivo(11) = "Sacado alega divida prescrita a Lei nr 6.913/54"
                    sMotivo(12) = "Cobrar juros de 1% ao mes por dias de atraso dos pagamentos"
                    sMotivo(13) = "Sacado alega duplicidade de protesto do nr xxxxxx"

                    sMotivo(14) = "Agendado por falta de margem" '******************* Entrada titulo
                    sMotivo(15) = "Sacado recusa o aceite por falta de comprovante"
                    ' The embedded line-break tags in this text are returned unchanged as part of
                    ' the result.
                    sMotivo(18) = "Habilitação para registro/reabilitação de </br>movimento automático de seguradora em otn </br>por vencimento"
                    sMotivo(19) = "Recusado pois reembolso nao previsto nas condicoes do credito"
                    sMotivo(21) = "Recusado por nao receber credito do banco"
                    sMotivo(22) = "Direcionado, pois o endereço é sede de agencia Itau,possui CEP diferente e endereço diferente de codigo da praça"

                    sMotivo(26) = "Agendado por endereço desatualizado" '************ Entrada titulo
                    sMotivo(27) = "Faltou carimbo da empresa"
                    sMotivo(29) = "Moeda invalida,diferente de R$ ou vazia"
                    sMotivo(30) = "Item de credito com divergencia"
                    sMotivo(31) = "Faltou a especie do titulo"

                    sMotivo(35) = "Cedente invalido" '*************************** Entrada Titulo
                    sMotivo(36) = "Data de emissao invalida"
                    sMotivo(37) = "Codigo da especie do titulo divergente"

                    sMotivo(42) = "Nr de parcela divergente" '******************* Entrada Titulo

                    sMotivo(52) = "Reembolso de parcela recuperada indevidamente" '******* Entrada titulo
                    sMotivo(53) = "Reembolso de prejuizo" '******************************* Entrada titulo
                    sMotivo(54) = "Cedente sem crédito para reembolso"

                    sMotivo(55) = "Operaçao encerrada" '********************* Entrada titulo
                    sMotivo(56) = "Moeda incompativel com a carteira" '***** Entrada titulo
                    sMotivo(57) = "Dados divergentes do simulador siscoC" '** Entrada titulo

                    sMotivo(60) = "Valor parcela = 0" '*********** Entrada titulo
                    sMotivo(61) = "Pedido de bloq. de cartas acimaa do limite de (vide tabela)"

                    sMotivo(63) = "Entrada para titulo ja cadastrado"
                    ' Several group 3 texts, such as 60, 65, 66, 69, 78 and 83, end in a trailing
                    ' space, and that space stays in the returned string.
                    sMotivo(65) = "Carteira incompatível com Convenio " '************** Entrada e Baixa titulo
                    sMotivo(66) = "Data de vencimento invalida " '****************** Entrada titulo
                    sMotivo(67) = "Vencimento anterior a data da entrada/emissao"
                    sMotivo(68) = "Valor do titulo invalido"

                    sMotivo(69) = "Prefixo da agencia invalido " '*********************** Entrada e Baixa titulo
                    sMotivo(70) = "Desconto maior que valor do titulo"
                    sMotivo(78) = "Cedente inválido ou não cadastrado "
                    sMotivo(80) = "Sacado sem CEP ou CEP inválido"
                    sMotivo(81) = "SACADO/AVALISTA não encontrado na posição 390 do título"
                    sMotivo(82) = "Endereço inválido ou não informado – nova cobrança elov"

                    sMotivo(83) = "Falta o 1° endereço do sacado " '******************************* Entrada
                    sMotivo(84) = "Falta o número do telefone e DDD do sacado" 'ou nº do telefone sem DDD do estado do sacado
                    sMotivo(85) = "CEP do sacado não é de São Paulo/Capital." '****************** Entrada
                    sMotivo(86) = "Agencia/Conta inválida ou não cadastrado no Sisbacen. Agencia cadastrada no Sisbacen mas nao é Itau" '************ Entrada
                    sMotivo(87) = "Erro de programação, devendo a documentação ser encaminhada a EDS" '** Entrada e baixa titulo
                    sMotivo(90) = "Agendamento cancelado por ausência do número do CPF/CNPJ do Sacado/avalista." '*********** Entrada tit
                    sMotivo(97) = "Titulo documento digitado - Favorecido E.C. Unic"
                    sMotivo(98) = "Agendamento Cancelado por falta de margem operacional para cartas  anteriores ao exercício de 1996"
                    sMotivo(99) = "Agendamento Cancelado Gerado para teste os itens 99 e acima nao estao mais disponíveis para teste... " '******** Entrada

                    ' Indexes 91 to 96 are set after 97 to 99. Each index is written only once in
                    ' this branch, so the order of these assignments does not change the result.
                    sMotivo(91) = "Entrada Recusada Motivos diversos e informados na etiqueta do banco"
                    sMotivo(92) = "Trava liberada"
                    sMotivo(93) = "EDI ativo/Inativo - Estar acertando com o Fulano tce. 0000000000"
                    sMotivo(94) = "Art.50-C da Circular Bacen nr 3.030 do Bacen, que estabelece o codigo de protesto igual a zero e  prazo de protesto superior a 5 (cinco) dias uteis."
                    sMotivo(95) = "Juros Passa a ser emitido segundo determinaçao do Bacen - Circular nr 2.852-98"
                    sMotivo(96) = "Suspensa emissao do aviso de encaminhamento ao cartorio Til – Utilizando para o lote bancario e para selecao do nosso numero. Não uti"

                ' Group 15 sets indexes 1, 4 to 8, 10 and 11. Any other code comes back as the
                ' code alone.
                Case 15 '*************************************** Liquidacao'
                    sMotivo(1) = "Liquidação por saldo"
                    sMotivo(4) = "Liquidação por conta " '*********************************** Liquidacao'
                    sMotivo(5) = "Liquidação por Liquidação Acerto"
                    sMotivo(6) = "Liquidação normal de Carteiras 98 e 121"
                    sMotivo(7) = "Liquidação parcial de caucao relativa a contragarantia do tipo cobrança caucionada automática"
                    sMotivo(8) = "LI/CP em moeda estrangeira – sujeita a cambiais" '************ Liquidacao'
                    sMotivo(10) = "Por conta quando contrato de desconto" '******************* Liquidacao
                    ' Setting a slot to an empty string gives the same output as leaving it
                    ' Nothing, because the & operator treats Nothing as an empty string. Code 11
                    ' therefore returns "11".
                    sMotivo(11) = ""


                ' Group 16 mixes texts with empty entries at 22, 26, 29 to 31 and 36 to 38. For
                ' those codes, and for any unset index, the result is the code alone.
                Case 16 '*************************************** Baixa'
                    sMotivo(1) = "Baixa de Titulos de O/C" '***************************** Baixa'
                    sMotivo(3) = "Sustação de cartas-Titulo Garantia" ' Sustação
                    sMotivo(6) = "Cliente a mais de 60 dias sem comprar"
                    sMotivo(9) = "Baixado conforme instruções da Agencia" '******************** Baixa'
                    sMotivo(10) = "Comandado banco conforme Convenio B/BLoqueto " '************* Baixa'
                    sMotivo(14) = "Titulo foi protestado" '****************************** Baixa'
                    sMotivo(15) = "Carta de sustaçao 01 enviada"
                    sMotivo(19) = "Carta de sustaçao 02 enviada"
                    sMotivo(21) = "Carteira de motivos especiais"
                    sMotivo(22) = ""
                    sMotivo(23) = "Cartas enviadas aos sacados" '************************ Baixa'
                    sMotivo(24) = "Titulo com carta de cancelamento" '****************** Baixa'
                    sMotivo(25) = "Encaminhado a baixa por decurso de prazo"
                    sMotivo(26) = ""

                    sMotivo(27) = "Baixa rejeitada" '*********************************** Baixa'
                    sMotivo(28) = "Debito de tarifa" '********************************** Baixa'
                    sMotivo(29) = ""
                    sMotivo(30) = ""
                    sMotivo(31) = ""
                    ' Indexes 32 and 33 hold the same text, so both codes describe the same
                    ' motive.
                    sMotivo(32) = "Baixa por ter sido protestado" '******************** Baixa'
                    sMotivo(33) = "Baixa por ter sido protestado" '******************** Baixa'
                    sMotivo(34) = "Baixa com transferencia para desconto"  '********** Baixa'
                    sMotivo(35) = "Debito de custas de protesto" '********************** Baixa'
                    sMotivo(36) = ""
                    sMotivo(37) = ""
                    sMotivo(38) = ""


                ' Group 17 has real texts only up to index 23. The entries from 41 to 87 are empty
                ' strings, so those codes return the code with no text.
                Case 17 '*************************************** Liq apos Baixa'
                    ' The doubled quote inside this literal puts one quote character into the
                    ' text. The result for code 2 therefore contains a quote right after the word
                    ' baixa.
                    sMotivo(2) = "Liquidação após baixa"" ou Título não registrado ou " '********* Baixa'
                    sMotivo(4) = "Comandado converter Moeda Corrente" '**************** Liq apos Baixa'
                    sMotivo(5) = "Liquidação após baixa ou" '************************** Liq apos Baixa'
                    sMotivo(6) = "Ref.a cobrança de juros" '**************************** Liq apos Baixa'
                    sMotivo(8) = "Depositario Infiel" '********************************* Liq apos Baixa'
                    sMotivo(9) = "Acerto Depositario" '********************************* Liq apos Baixa'
                    sMotivo(11) = "Reembolso de Título" '****************************** Liq apos Baixa'
                    sMotivo(13) = "Liquidação com rendimento" '************************* Liq apos Baixa'
                    sMotivo(16) = "Liquidação Normal verificar o Rastro" '************* Liq apos Baixa'
                    sMotivo(20) = "Liq ação em Carteira" '****************************** Liq apos Baixa'
                    sMotivo(21) = "Conforme orientação da Agencia" '******************* Liq apos Baixa'
                    sMotivo(23) = "Liquidação - verificar Rastro" '********************* Liq apos Baixa'
                    sMotivo(41) = ""
                    sMotivo(42) = ""
                    sMotivo(43) = ""
                    sMotivo(53) = ""
                    sMotivo(54) = ""
                    sMotivo(55) = ""
                    sMotivo(56) = ""
                    sMotivo(57) = ""
                    sMotivo(60) = ""
                    sMotivo(61) = ""
                    sMotivo(66) = ""
                    sMotivo(81) = ""
                    sMotivo(87) = ""

                ' Group 18 has a single text, at index 16. Every other code in this group returns
                ' bare.
                Case 18 '*************************************** Dispensado'
                    sMotivo(16) = "Dispensado " '*************************************** Dispensado'

                ' Group 24 uses four-digit codes, so Comando must hold the full number. For
                ' example, "3335" returns "3335" followed by its text, while a short code such as
                ' "33" finds an unset slot.
                Case 24 '*************************************** Instrucao'

                    ' Index 1610 is the only group 24 code below 3000. Its text contains quote
                    ' characters written as doubled quote pairs in the literal.
                    sMotivo(1610) = "Instrução/alteração encerrada. Aguarde saldo para envio da alteração ""POR CONTA"" Conta Cobrança, Agência de Cobrança."
                    ' Many codes in this group share one of two texts, so their results differ
                    ' only in the code prefix.
                    sMotivo(3111) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3160) = "Cód. não efetivado – Consulte Agência prefixo " '*******  Instrucao'
                    sMotivo(3186) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3228) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3244) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3269) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3285) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3301) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3319) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3327) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3335) = "Título não localizado. Consulte Agência prefixo "
                    sMotivo(3343) = "Instrução não aceita. Consulte a Agência prefixo "
                    sMotivo(3350) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3368) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3376) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3384) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3392) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3400) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3418) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3426) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3434) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3442) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3459) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3467) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3475) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3483) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3491) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3509) = "Cód. não efetivado – Consulte Agência prefixo "
                    sMotivo(3814) = "Instrução/Alteração rejeitada/Brincos acima do permitido."
                    sMotivo(3822) = "Instrução não aceita. Consulte Agência prefixo"
                    sMotivo(3830) = "Cód. não efetivado – Consulte Agência prefixo"
                    sMotivo(3848) = "Cód. não efetivado – Consulte Agência prefixo"
                    sMotivo(3855) = "Título não localizado em nosso sistema. Consulte Agência prefixo"
                    sMotivo(3863) = "Título cancelado anteriormente. Consulte Agência prefixo"
                    sMotivo(3871) = "Número de controle do participante duplicada. Consulte Agência prefixo"
                    sMotivo(3889) = "Agência Prefixo do Título sem Banco Correspondente para cobrança compartilhada. Consulte Agência prefixo."
                    sMotivo(3921) = "Instrução cancelada. Título vencido não pode mais ser alterado. Consulte Agência prefixo."
                    sMotivo(3939) = "Abatimento a Cancelar não consta no cadastro. Consulte Agência prefixo."

                ' Group 25 codes in this table run from 1313 to 1826 with irregular gaps. For
                ' example, Comando "1404" returns "1404Abatimento Concedido".
                Case 25 '*************************************** Alt Inst'

                    sMotivo(1313) = "Alteração de Vencimento efetuada" '***************** alt Inst'
                    sMotivo(1321) = "Alteração do Nro do Titulo dado pelo cedente efetuada"
                    sMotivo(1339) = "Alteração do percentual de multa efetuada"
                    sMotivo(1347) = "Cobrança de multa efetuada"
                    sMotivo(1354) = "Alteração de outras despesas efetuada"
                    sMotivo(1362) = "Alteração do abatimento efetuado"
                    sMotivo(1370) = "Alteração do valor do IOF efetuada"
                    sMotivo(1388) = "Alteração do valor nominal do título"
                    sMotivo(1396) = "Conta Debitada Alterada"
                    sMotivo(1404) = "Abatimento Concedido"
                    sMotivo(1412) = "Abatimento Cancelado"
                    sMotivo(1420) = "Vencimento alterado e Nro do Título dado pelo cedente alterado"
                    sMotivo(1438) = "Vencimento e valor nominal do Título alterados"
                    sMotivo(1446) = "Nro de Título dado pelo Cedente e va nominal alterados"
                    sMotivo(1453) = "Percentual de mutla alterado"
                    sMotivo(1461) = "Vencimento e Valor de Título alterados e conta debitada alterado."
                    sMotivo(1479) = "Vencimento,Valor de Título alterados, Nro de Titulo dado pelo cedenete e percentual de multa alterados."
                    sMotivo(1487) = "Analise Reprovada para alteração."
                    sMotivo(1495) = "Alt de vencimento: Alteração não foi efetuada – transação não permite alteração de data"
                    sMotivo(1503) = "Conta debitada alterada"
                    sMotivo(1719) = "Alteração de vencimento e percentual de multa efetuadas"
                    sMotivo(1727) = "Alteração de vencimento e outras despesas efetuadas"
                    sMotivo(1735) = "Alteração de vencimento e abatimento efetuados"
                    sMotivo(1750) = "Alteração de vencimento e valor do IOF efetuadas"
                    sMotivo(1768) = "Alteração de vencimento e alteração do valor nominal do titulo efetuadas"
                    sMotivo(1776) = "Alteração de vencimento e conta debitada alterada efetuadas"
                    sMotivo(1784) = "Alteração de vencimento e abatimento concedido efetuadas"
                    sMotivo(1792) = "Alteração de vencimento e abatimento cancelado efetuadas"
                    sMotivo(1800) = "Alteração de vencimento,e Nro do Titulo dado pelo cedente e conta debitada alterados"
                    sMotivo(1818) = "Alteração de vencimento, e valor nominal do titulo e Nro do Titulo dado pelo cedente alterado"
                    sMotivo(1826) = "Alteração de vencimento Nro de titulo dado pelo cedente e conta debitada e percentual de multa alterados"

                ' Groups 57 and 69 only write empty strings. Every valid code in them therefore
                ' returns the code itself, the same as a group with no Case at all.
                Case 57
                    sMotivo(1156) = ""
                    sMotivo(2261) = ""

                Case 69
                    sMotivo(11) = ""
                    sMotivo(12) = ""
                    sMotivo(13) = ""
                    sMotivo(14) = ""
                    sMotivo(20) = ""
                    sMotivo(21) = ""
                    sMotivo(22) = ""
                    sMotivo(23) = ""
                    sMotivo(24) = ""
                    sMotivo(25) = ""
                    sMotivo(28) = ""
                    sMotivo(29) = ""
                    sMotivo(30) = ""
                    sMotivo(31) = ""
                    sMotivo(32) = ""
                    sMotivo(33) = ""
                    sMotivo(34) = ""
                    sMotivo(35) = ""
                    sMotivo(36) = ""
                    sMotivo(40) = ""
                    sMotivo(41) = ""
                    sMotivo(42) = ""
                    sMotivo(43) = ""
                    sMotivo(44) = ""
                    sMotivo(45) = ""
                    sMotivo(48) = ""
                    sMotivo(49) = ""

            End Select

            ' CInt converts Comando to the index, so leading zeros are accepted and kept in the
            ' prefix. For example, group 3 with "07" reads slot 7 and returns "07Agendado ou
            ' valido para proximo dia util". A non-numeric or empty Comando makes CInt throw, and
            ' a value below 0 or above 5000 makes the array access throw; both cases land in the
            ' Catch. The & "" adds nothing to the string.
            Retorno = Comando & "" & sMotivo(CInt(Comando))

        Catch ex As Exception
            ' Passes Trata_Erros the exception message, then sFim_Linha, then this method's name
            ' taken through reflection, with an empty string as the second argument.
            Trata_Erros(ex.Message & sFim_Linha & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
            ' On failure the caller gets an empty string rather than the bare code. An empty
            ' result therefore marks an error, while a result equal to Comando marks a code with
            ' no text.
            Retorno = ""
        End Try

        ' Single exit for both paths. Retorno is always set before this point, either from the
        ' lookup or from the Catch.
        Return Retorno

    End Function

End Class
