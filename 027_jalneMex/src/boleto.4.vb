' Converts a reason code, passed as text, into descriptive Portuguese text, using one of three
' lookup tables. Get_Motivo_Ocorrencia_Caixa_SIGCB first turns Nr_Posicao into a table selector,
' Qt_Possicao. It then fills a new local array with only the selected table and reads the slot
' whose index is Nr_Motivo. Nothing is cached or shared between calls, so each call rebuilds the
' table it needs and calls may come in any order. Failures are passed to Trata_Erros and are not
' rethrown.
Partial Public Class boleto

#Region "Metodos Get"
    ''' <summary>
    ''' Returns the reason text stored at index Nr_Motivo in one of three reason tables, chosen by
    ''' Nr_Posicao. Any exception is passed to Trata_Erros and the result is an empty
    ''' string, so callers must treat both "" and Nothing as "no message".
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Caixa_SIGCB(ByVal Nr_Posicao As Long,
                                                      ByVal Nr_Motivo As String) As String

        ' The Try covers both the table selection and the final lookup, so a conversion failure in
        ' either step reaches the same Catch and yields the same result.
        Try
            ' An upper bound of 999 gives 1000 slots, indices 0 to 999. Slots not assigned below
            ' keep the String default, Nothing. So index 0 and indices 100 to 999 return Nothing
            ' from every table, as do the gaps inside tables 2 and 3.
            Dim Vl_Motivos(999) As String
            ' This stays 0 when Nr_Posicao matches none of the Case lists. In that case no table
            ' is filled, and any in-range index returns Nothing instead of text.
            Dim Qt_Possicao As Long = 0

            ' Each Case list maps the listed position values to one table number. Select Case runs
            ' only the first Case that matches, so a value that appeared in two lists would always
            ' get the earlier table.
            Select Case Nr_Posicao
                ' Every value in this list shares table 1, the only table with a contiguous run of
                ' codes from 1 to 99.
                Case "", "", "", ""
                    Qt_Possicao = 1
                ' Only this single list selects table 2.
                Case ""
                    Qt_Possicao = 2
                ' Every value in this list shares table 3.
                Case "", "", ""
                    Qt_Possicao = 3
            End Select

            ' Only the selected table is written into the fresh array, so entries from one table
            ' can never answer a lookup made for another.
            Select Case Qt_Possicao
                Case 1

                    ' Index literals written with a leading zero, such as 01, are plain integers.
                    ' Nr_Motivo goes through CLng before indexing, so "07" and "7" both reach slot
                    ' 7. CLng rounds halves to the even integer, so "7.5" reaches slot 8 and "6.5"
                    ' reaches slot 6.
                    Vl_Motivos(01) = "Campo CPF/CGC (Sacador/Avalista) inválido"
                    Vl_Motivos(02) = "Valor da multa em cobrança com desconto registrado com valor diferente"
                    Vl_Motivos(03) = "Valor do abatimento neste título excede 60% do valor do documento"
                    Vl_Motivos(04) = "1. Inclusão de título em cobrança parcelada  / 2. Alteração do campo valor do documento"
                    Vl_Motivos(05) = "1. Inclusão de título na cobrança com valor maior que R$ 5.000,00 / 2. Alteração do campo valor para valor maior que R$ 5.000,00"
                    Vl_Motivos(06) = "Divergência entre o valor consignado no título e quantidade de parcela / valor de cada parcela do carnê ou cobrança parcial"
                    Vl_Motivos(07) = "Válido apenas para cobrança com registro. 1. Inclusão de título sem data de vencimento. / 2. Alteração da data de vencimento."
                    Vl_Motivos(08) = "Válido apenas para cobrança com registro. 1. Inclusão de título com data de vencimento retroativa. / 2. Alteração da data de vencimento para uma data retroativa."
                    Vl_Motivos(09) = "Data de baixa/devolução inferior a data de vencimento. / Inclusão de título em cobrança sem registro (SR) com data de vencimento não coincidente com a data do dia."
                    ' For example, Nr_Motivo "10" under table 1 converts to 10 and returns the
                    ' already-settled-title text at this slot.
                    Vl_Motivos(10) = "Título já liquidado."
                    Vl_Motivos(11) = "Título com baixa já processada ou encerrado"
                    Vl_Motivos(12) = "Título baixado"
                    Vl_Motivos(13) = "Tipo de carteira inválido para um título de cobrança sem registro"
                    Vl_Motivos(14) = "Data de processamento maior que a data de vencimento"
                    Vl_Motivos(15) = "Alteração de valor do título: 1. Valor da parcela maior que ou igual ao valor original; ou 2. Valor igual ou maior que a soma das parcelas em aberto"
                    Vl_Motivos(16) = "Título não cadastrado no FGCAD"
                    Vl_Motivos(17) = "Alteração indevida do nome ou CPF/CGC do sacador/avalista"
                    Vl_Motivos(18) = "Alteração indevida do endereço do sacador/avalista"
                    Vl_Motivos(19) = "Título não localizado para alteração ou consulta"
                    Vl_Motivos(20) = "Campo nosso número divergente"
                    Vl_Motivos(21) = "Alteração do campo Qtd. Parcelas vincenda inválida (menor que zero "
                    Vl_Motivos(22) = "Inclusão ou alteração do valor ou do nome do 1º sacador-avalista de um borderô de cobrança sem registro inválido ou não coincidente com o valor ou nome 1º sacador-avalista do borderô de origem"
                    Vl_Motivos(23) = "Identificador do sacador/avalista inválido"
                    Vl_Motivos(24) = "Inclusão de título já expirado (data de vencimento anterior a data de cadastro)"
                    Vl_Motivos(25) = "Data do desconto anterior ou igual a data do cadastro do título"
                    Vl_Motivos(26) = "Inclusão de desconto não permitido para a espécie de título"
                    Vl_Motivos(27) = "Tipo de moeda inválido"
                    Vl_Motivos(28) = "Data do abatimento anterior ou igual a data de emissão do título"
                    Vl_Motivos(29) = "Inclusão de abatimento não permitido para a espécie de título"
                    Vl_Motivos(30) = "Data cadastrada anterior a data cadastrada no título"
                    Vl_Motivos(31) = "Inclusão de instrução expirada (data final de validade anterior a data atual)"
                    Vl_Motivos(32) = "Inclusão de número do documento em branco ou não preenchido"
                    Vl_Motivos(33) = "Título já se encontra em Desconto Caucionado"
                    Vl_Motivos(34) = "Título com Desconto Caucionado não permite concessão de desconto ou abatimento"
                    Vl_Motivos(35) = "Precisa conter depositária na rubrica de observação"
                    Vl_Motivos(36) = "Específico para as Instruções cobrança parcelada total / cobrança parcial"
                    Vl_Motivos(37) = "1. Divergência da modalidade informada com o sistema: 1 - sem registro e 5 - cobrança parcial não ocorre ou 5 – cobrança parcial ocorre. / 2. Divergência do tipo de cobrança informada com o sistema: Sem registro ou Cobrança com registro (COBX, CSBX e COBV)."
                    Vl_Motivos(38) = "Não permitido uso de e-mail sem o campo cpf/cgc do sacado"
                    Vl_Motivos(39) = "Não permitido alteração de quantidade de parcelas para título com tipo de parcela = ““Igual"
                    Vl_Motivos(40) = "Inclusão de CPF/CNPJ do sacado ou nome do seu representante diferente do cadastrado anteriormente no sistema FGCAD"
                    Vl_Motivos(41) = "1. Inclusão de sacado com SEXO diferente do cadastrado anteriormente no sistema FGCAD. / 2. Não permitido alteração do sexo do sacado."
                    Vl_Motivos(42) = "Mudança da carteira do documento Black para Convencional (CBCE). Desde que a carteira do documento não seja cadastrada com esta informação = S (Sim)"
                    Vl_Motivos(43) = "Não permitido a emissão de documento Convencional (CBCE) para uma agencia cadastrada como COROA "
                    Vl_Motivos(44) = "Específico para Instrução ““baixar após x dias quando vencido”” para título de espécie CCB"
                    Vl_Motivos(45) = "Específico para Instrução ““baixar após x dias quando vencido”” para título que tenha a modalidade Penhor e com o campo Dt de Vencimento = Data do Processamento"
                    Vl_Motivos(46) = "Validação da carteira, o título deve ser uma mudança de vinculação (Código do banco da carteira = 707 ou 708 e código da origem da carteira = 26)."
                    Vl_Motivos(47) = "Código do convenio diferente do cadastrado / Não permitida mudança de modalidade para título de Consignação ou Penhor"
                    Vl_Motivos(48) = "Não permitido alteração de base de desconto para título de Consignação ou Penhor"
                    Vl_Motivos(49) = "Alteração do Valor/Percentual do desconto não permitido para empréstimo / Não permitida alteração do Tipo de Desconto"
                    ' This text and several others in this table end abruptly, as at 59 and 61.
                    ' They are returned exactly as stored, with no trimming or completion.
                    Vl_Motivos(50) = "Não permitido "
                    Vl_Motivos(51) = "Não permitido alteração de data do desconto"
                    Vl_Motivos(52) = "1. Data do desconto 1 inferior ou igual a Dt.Processamento OU  / 2. Data do desconto 2 inferior ou igual a Dt.Processamento OU  / 3. Data do desconto 3 inferior ou igual a Dt.Processamento"
                    Vl_Motivos(53) = "Recurso Não Disponível"
                    Vl_Motivos(54) = "Opção de contabilização inválida para a operação e espécie de documento."
                    Vl_Motivos(55) = "Não permitido alteração da Carteira Base de Consignação para o Penhor / Não permitido alteração da Espécie do Documento para empréstimo"
                    Vl_Motivos(56) = "Campo Qt de Parcelas diferente de 1 / Não permitido alteração da Carteira de Consignação "
                    Vl_Motivos(57) = "1. Código da Carteira diferente de 800 ou ( 813 e 868 ) para espécie de doc = ““CCB””. OU  / 2. Código da Carteira diferente do cadastrado."
                    Vl_Motivos(58) = "Não permitido baixar um título que ainda não foi integralizado na carteira de Consignação."
                    Vl_Motivos(59) = "Não permitido baixar um título que não tenha espécie de documento = ““ CCB””. OU "
                    Vl_Motivos(60) = "Não permitido baixar um título que não seja modalidade de Empréstimo"
                    Vl_Motivos(61) = "Código da Carteira diferente de 866 e Espécie do Documento = "
                    Vl_Motivos(62) = "Específico para a integralização de títulos de Consignação / Código da Carteira diferente de 729"
                    Vl_Motivos(63) = "TP_Título diferente de 1 (Registro garantido)"
                    Vl_Motivos(64) = "Não permitida mudança de carteira FGCAD x FCASIFIN"
                    ' The HTML character references in this text and the next are stored
                    ' literally. No decoding is done, so callers receive the ampersand sequences
                    ' as written.
                    Vl_Motivos(65) = "Alteração não permitida"
                    Vl_Motivos(66) = "Número do documento atual diferente do cadastrado para o mesmo nosso número"
                    Vl_Motivos(67) = "Não permitido alteração do título não integralizado se contador de parcela > 1 "
                    Vl_Motivos(68) = "Título deve ser liquidado através da Sistemática de liquidação diferenciada."
                    Vl_Motivos(69) = "Código de banco de destino inválido"
                    Vl_Motivos(70) = "Código da agência de destino inválida ou não cadastrada"
                    Vl_Motivos(71) = "CPF/CNPJ do recebedor inválido"
                    Vl_Motivos(72) = "Indicador de cheque custodiado diferente de 'S'"
                    Vl_Motivos(73) = "Não permitido retirar instrução de ““Cheque Custodiado”""
                    Vl_Motivos(74) = "Inclusão de instrução de protesto para espécie não permitida"
                    Vl_Motivos(75) = "Não permitido a inclusão ou alteração de juros simples"
                    Vl_Motivos(76) = "Não permitido inclusão da instrução de protesto"
                    Vl_Motivos(77) = "Valor alterado para menor na mudança da carteira para a carteira 1 (Valor Menor que a Prestação Vincenda)"
                    Vl_Motivos(78) = "Inclusão do tipo de carteira para a Carteira 3 inválida"
                    Vl_Motivos(79) = "Não permitido o tipo de carteira para a Carteira 1 - Protesto"
                    Vl_Motivos(80) = "Inclusão de instrução ou percentual da rebate não permitido para a espécie de título"
                    Vl_Motivos(81) = "Campo Valor Fracionário somente é válido para moeda: REAIS"
                    Vl_Motivos(82) = "Período de atualização# do Valor Fracionário diferente de dia úteL"
                    Vl_Motivos(83) = "Campo Código Atualizador vazio ou sem conteúdo"
                    Vl_Motivos(84) = "Carteira não admite alteração da espécie do documento"
                    Vl_Motivos(85) = "CCP(a) não disponível."
                    Vl_Motivos(86) = "A instrução de Cartório não pode ser incluída para esta espécie de documento CCB. Caso a mesma tenha que ser incluída, a carteira do título precisa ser alterada para 1 (cobrança simples) ou 3 (escritural)"
                    Vl_Motivos(87) = "Não permitido a inclusão das faixas com valores iguais para espécie CCB"
                    Vl_Motivos(88) = "Não permitido alteração para uma moeda que não esteja cadastrada no sistema FGCAD com a mesma data da moeda cadastrada para o registro do título. ."
                    Vl_Motivos(89) = "Valor alterado menor que o valor da prestação da vincenda. A validação somente deve ser ativada para Consignação."
                    Vl_Motivos(90) = "Separação de Pagamento necessita de débito/crédito."
                    Vl_Motivos(91) = "O reembolso de custo necessita do valor deferido."
                    Vl_Motivos(92) = "Carteira efetiva#n não permite a alteração"
                    Vl_Motivos(93) = "Bloqueio de Emissão CCB &#8211; Inclusão de assessoria operacional não permitida quando possuir instrução &#8220;Reembolso de custo&#8221;."
                    Vl_Motivos(94) = "Bloqueio de Emissão CCB &#8211; Carteiras 739, 759 e 742 não permitem inclusão da instrução &#8220;Deferimento&#8221;"
                    Vl_Motivos(95) = "Código de Banco ou Número Agência inválido"
                    Vl_Motivos(96) = "Alteração de Vencimento Não Permitida. O título está liquidado em Câmera de Compensação"
                    Vl_Motivos(97) = "Contador da parcela diferente do contador do título (Contadores da Parcela = Contadores do Título)"
                    Vl_Motivos(98) = "Favorecido não cadastrado"
                    ' 99 is the highest index any table sets. A three-digit code such as "100" is
                    ' still inside the array, but it returns Nothing rather than raising an error.
                    Vl_Motivos(99) = "Código da carteira não pode ser alterado para 1"
                ' Table 2 sets indices 1 to 21 and then only 31, 42 and 45. Codes 22 to 30, the
                ' other missing values below 99, and all higher indices return Nothing under this
                ' table.
                Case 2

                    ' Each assignment writes one slot of the array created on this call.
                    ' Re-running the method repeats every assignment, so the cost of a lookup
                    ' grows with the size of the selected table.
                    Vl_Motivos(01) = ""
                    Vl_Motivos(02) = ""
                    Vl_Motivos(03) = ""
                    Vl_Motivos(04) = ""
                    Vl_Motivos(05) = ""
                    Vl_Motivos(06) = ""
                    Vl_Motivos(07) = ""
                    Vl_Motivos(08) = ""
                    Vl_Motivos(09) = ""
                    Vl_Motivos(10) = ""
                    Vl_Motivos(11) = ""
                    Vl_Motivos(12) = ""
                    Vl_Motivos(13) = ""
                    Vl_Motivos(14) = ""
                    Vl_Motivos(15) = ""
                    Vl_Motivos(16) = ""
                    Vl_Motivos(17) = ""
                    Vl_Motivos(18) = ""
                    Vl_Motivos(19) = ""
                    Vl_Motivos(20) = ""
                    Vl_Motivos(21) = ""
                    ' This jump from 21 to 31 leaves indices 22 through 30 unassigned for table 2.
                    Vl_Motivos(31) = ""
                    Vl_Motivos(42) = ""
                    Vl_Motivos(45) = ""
                ' Table 3 sets indices 2 to 14 only. Index 1 is not assigned here, so a code of
                ' "1" under this table returns Nothing, while under table 1 it returns text.
                Case 3

                    ' The table starts at 2, not 1, which is the only difference in its lower
                    ' bound from the other two tables.
                    Vl_Motivos(02) = ""
                    Vl_Motivos(03) = ""
                    Vl_Motivos(04) = ""
                    Vl_Motivos(05) = ""
                    Vl_Motivos(06) = ""
                    Vl_Motivos(07) = ""
                    Vl_Motivos(08) = ""
                    Vl_Motivos(09) = ""
                    Vl_Motivos(10) = ""
                    Vl_Motivos(11) = ""
                    Vl_Motivos(12) = ""
                    Vl_Motivos(13) = ""
                    ' 14 is the last index table 3 sets, so "15" and above return Nothing under
                    ' this table.
                    Vl_Motivos(14) = ""
            End Select
            ' Nr_Motivo is converted to a Long and used as the array index, so values below 0 or
            ' above 999 throw IndexOutOfRangeException and non-numeric text throws
            ' InvalidCastException. Both are handled by the Catch below and produce "".
            Return Vl_Motivos(CLng(Nr_Motivo))

        Catch ex As Exception
            ' The error text is the exception message followed by " - Funcao: " and the method
            ' name, which is read by reflection at run time. That name therefore tracks any rename
            ' of the method without edits here.
            Call Trata_Erros(ex.Message + " - Funcao: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            ' Returning here instead of rethrowing means a non-numeric code, a negative or
            ' too-large index, or any other failure looks to the caller exactly like a code with
            ' no message.
            Return ""
        End Try
    End Function

#End Region '----metodos get

End Class
