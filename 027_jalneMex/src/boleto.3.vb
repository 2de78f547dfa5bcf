' Translates numeric occurrence positions from bank return processing into fixed code strings or
' Portuguese descriptions, one lookup function per bank layout. Each function builds a local
' 101-slot array (indices 0 to 100) on every call, fills only selected indices, and returns the
' slot named by Nr_Posicao. No state is shared between the functions or between calls, so they can
' be called in any order. A filled index returns its text, and an unfilled index inside 0 to 100
' returns Nothing. Any exception, including an index outside the array, goes to Trata_Erros and
' makes the function return an empty string.
Imports System.Security.Cryptography

Partial Public Class boleto


    ''' <summary>
    ''' Maps a position to a five-digit occurrence code; the code is not the position padded with
    ''' zeros once the position passes 10.
    ''' </summary>
    Public Function Get_Ocorrencia_Santander(ByVal Nr_Posicao As Long) As String
        Try
            ' Index 0 and gaps such as 4, 5, 18 to 20 and 23 stay Nothing, so a caller receives
            ' Nothing rather than an empty string for those positions.
            Dim Ocorrencia(100) As String
            Ocorrencia(1) = "00001"
            Ocorrencia(2) = "00002"
            Ocorrencia(3) = "00003"
            Ocorrencia(6) = "00006"
            Ocorrencia(7) = "00007"
            Ocorrencia(8) = "00008"
            Ocorrencia(9) = "00009"
            Ocorrencia(10) = "00010"
            ' From here positions are renumbered into code groups: 11 to 17 give 00101 to 00107,
            ' so Get_Ocorrencia_Santander(12) returns "00102".
            Ocorrencia(11) = "00101"
            Ocorrencia(12) = "00102"
            Ocorrencia(13) = "00103"
            Ocorrencia(14) = "00104"
            Ocorrencia(15) = "00105"
            Ocorrencia(16) = "00106"
            Ocorrencia(17) = "00107"
            ' Positions 21, 22, 24 and 25 give codes 00201, 00202, 00204 and 00205, and position
            ' 26 gives 00301, the only entry in that group.
            Ocorrencia(21) = "00201"
            Ocorrencia(22) = "00202"
            Ocorrencia(24) = "00204"
            Ocorrencia(25) = "00205"
            Ocorrencia(26) = "00301"
            ' Nr_Posicao is a Long used directly as the index; a value above 100 or below 0
            ' throws, which the Catch below turns into "".
            Get_Ocorrencia_Santander = Ocorrencia(Nr_Posicao)
        Catch ex As Exception
            ' The error text passed on is the exception message, a dash and this method's name,
            ' with an empty second argument.
            Trata_Erros(ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
            Get_Ocorrencia_Santander = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns a description whose leading two digits repeat the position, so
    ''' Get_Ocorrencia_Caixa(11) gives "11 Entrada do Boleto (Confirmada)".
    ''' </summary>
    Public Function Get_Ocorrencia_Caixa(ByVal Nr_Posicao As Long) As String
        Try
            Dim Ocorrencia(100) As String
            ' Positions 13 to 19 and 34 to 98 are left unset and return Nothing.
            Ocorrencia(1) = "01 Boleto não Localizado na base da Caixa"
            Ocorrencia(2) = "02 Boleto já Baixado"
            Ocorrencia(3) = "03 Boleto com impedimento de carteira"
            Ocorrencia(4) = "04 Boleto em processo de baixa ou cancelamento"
            Ocorrencia(5) = "05 Boleto com agencia/cedente incorretos"
            Ocorrencia(6) = "06 Ocorrencia incorreta"
            Ocorrencia(7) = "07 Confirmação de recebimento de instruçao de protesto"
            Ocorrencia(8) = "08 Confirmação de recebimento de instruçao de sustaçao de protesto"
            Ocorrencia(9) = "09 Confirmação de recebimento de instruçao de cancelamento de protesto"
            Ocorrencia(10) = "10 Alteração inválida"
            Ocorrencia(11) = "11 Entrada do Boleto (Confirmada)"
            Ocorrencia(12) = "12 Liquidado por conta documento não registrado na base da Caixa"
            Ocorrencia(20) = "20 Pagamento com saldo (Confirmado)"
            Ocorrencia(21) = "21 Baixa Solicitada"
            Ocorrencia(22) = "22 Liquidação via Cartão de Crédito"
            Ocorrencia(23) = "23 Liquidação Em Cartório"
            Ocorrencia(24) = "24 Sustação de Protesto"
            Ocorrencia(25) = "25 Entrada de Título negociado em Cartório"
            Ocorrencia(26) = "26 Instrução rejeitada"
            Ocorrencia(27) = "27 Confirmação de alteração do prazo da carência"
            Ocorrencia(28) = "28 Alteração do Vencimento (Confirmada)"
            Ocorrencia(29) = "29 Baixa por Decurso de Prazo"
            Ocorrencia(30) = "30 Alteração do Vencimento Inválida"
            Ocorrencia(31) = "31 Recebimento da instrução de cessão de crédito (Confirmada)"
            Ocorrencia(32) = "32 Confirmação de dispensa de Juros"
            Ocorrencia(33) = "33 Pagto com saldo a menor (Confirmado)"
            ' 99 is the highest filled slot, and it still fits because the array's upper bound is
            ' 100.
            Ocorrencia(99) = "99 Outros motivos"
            ' Same lookup and failure handling as the Santander function: out-of-range positions
            ' end in Trata_Erros and "".
            Get_Ocorrencia_Caixa = Ocorrencia(Nr_Posicao)
        Catch ex As Exception
            Trata_Erros(ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
            Get_Ocorrencia_Caixa = ""
        End Try
    End Function
    ''' <summary>
    ''' Looks up the reason text that accompanies a Caixa occurrence, again prefixed with the
    ''' two-digit position.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Caixa(ByVal Nr_Posicao As Long) As String
        Try
            ' Only 25 of the 101 slots are filled, with large gaps such as 23 to 44 and 60 to 75,
            ' so most positions return Nothing.
            Dim Motivo_Ocorrencia(100) As String
            Motivo_Ocorrencia(1) = "01 Valor do abatimento inválido"
            Motivo_Ocorrencia(2) = "02 Pagador não cadastrado ou com documento inválido"
            Motivo_Ocorrencia(8) = "08 Cheque devolvido"
            Motivo_Ocorrencia(9) = "09 Agencia sem compensação"
            Motivo_Ocorrencia(10) = "10 Banco sem compensação"
            Motivo_Ocorrencia(12) = "12 Data de entrada invalida para cobrança"
            Motivo_Ocorrencia(13) = "13 Empresa não cadastrada para realizar serviços de cobrança"
            Motivo_Ocorrencia(20) = "20 Estado inválido"
            Motivo_Ocorrencia(21) = "21 Endereço do Pagador não informado"
            Motivo_Ocorrencia(22) = "22 Pagador sem inscrição especificada"
            Motivo_Ocorrencia(45) = "45 Data de cobrança menor que a vigente"
            Motivo_Ocorrencia(49) = "49 Código de ocorrencia inválida"
            Motivo_Ocorrencia(50) = "50 Nome do Pagador não informado ou deslocado"
            Motivo_Ocorrencia(54) = "54 Data de vencimento anterior a data de emissão"
            Motivo_Ocorrencia(55) = "55 Vencimento fora do prazo"
            Motivo_Ocorrencia(56) = "56 Vencimento inválido"
            Motivo_Ocorrencia(57) = "57 Valor do título inválido"
            Motivo_Ocorrencia(58) = "58 Valor do juros de mora inválido"
            Motivo_Ocorrencia(59) = "59 Valor do desconto maior do que valor do título"
            Motivo_Ocorrencia(76) = "76 Numerário inválido"
            Motivo_Ocorrencia(77) = "77 Motivo de alteração inválido"
            Motivo_Ocorrencia(81) = "81 Código do usuário inválido"
            Motivo_Ocorrencia(82) = "82 Tipo de carteira inválida para função selecionada"
            Motivo_Ocorrencia(83) = "83 Tipo de cobrança inválida"
            Motivo_Ocorrencia(84) = "84 Tipo de ocorrência inválida"
            ' A position of 85 to 100 returns Nothing, while 101 or more throws and is caught.
            Get_Motivo_Ocorrencia_Caixa = Motivo_Ocorrencia(Nr_Posicao)
        Catch ex As Exception
            Trata_Erros(ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
            Get_Motivo_Ocorrencia_Caixa = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns descriptions for the Caixa SIGCB layout, which, unlike the other Caixa table, carry
    ''' no numeric prefix, so a caller that needs the code must keep the position itself.
    ''' </summary>
    Public Function Get_Ocorrencia_Caixa_SIGCB(ByVal Nr_Posicao As Long) As String
        Try
            Dim Ocorrencia(100) As String
            ' Position 1 gives "Entrada Confirmada"; positions 2 to 5 are rejection variants of an
            ' entry.
            Ocorrencia(1) = "Entrada Confirmada"
            Ocorrencia(2) = "Entrada Rejeitada - Carteira Inválida"
            Ocorrencia(3) = "Entrada Rejeitada - Espécie Errada"
            Ocorrencia(4) = "Entrada Rejeitada - Tamanho de Nosso Número Inválido"
            Ocorrencia(5) = "Entrada Rejeitada - Na Modalidade 4T (Caixa Rápida), só é possível a entrada de boletos com valor inferior a R$ 10.000,00"
            Ocorrencia(6) = "Liquidação Normal"
            Ocorrencia(7) = "Liquidação Parcial"
            Ocorrencia(8) = "Liquidação Com Cheque Elek"
            Ocorrencia(9) = "Baixado Automaticamente Via Arquivo"
            Ocorrencia(12) = "Abatimento Concedido"
            Ocorrencia(13) = "Abatimento Cancelado"
            Ocorrencia(14) = "Alteração de Vencimento do Título"
            Ocorrencia(19) = "Alteração de Vencimento Rejeitada - Título vencido ou a vencer em 4 dias do pedido de alteração"
            Ocorrencia(20) = "Instrução para Cancelar Protesto Confirmada"
            Ocorrencia(25) = "Abatimento Cancelado Rejeitada - Título sem valor de abatimento"
            Ocorrencia(26) = "Confirmação de Pedido de Alteração de Outros Dados"
            Ocorrencia(27) = "Entrada/Alteração Rejeitada - CEP Inválido"
            Ocorrencia(28) = "Manutenção de Titulo Vencido"
            Ocorrencia(30) = "Entrada Rejeitada por prazo superior a 1 ano (maior que quinhentos e sesenta e cinco) dias da emissão"
            Ocorrencia(35) = "Entrada Rejeitada – DV Nosso Número Inválido"
            Ocorrencia(36) = "Liquidação em cartório"
            Ocorrencia(37) = "Título baixado por ter sido liquidado em cartório"
            Ocorrencia(38) = "Alteração de Prazo de Protesto Confirmado"
            Ocorrencia(39) = "Instrução de Protesto rejeitada"
            Ocorrencia(40) = "Cancelamento de Protesto confirmado"
            Ocorrencia(41) = "Ocorrência 41"
            Ocorrencia(44) = "Entrada em Protesto"
            Ocorrencia(45) = "Entrada Rejeitada - Agência Não Cadastrada, Cadastro Incompleto, Inadimplente ou Bloqueada por Problemas Operacionais na SR."
            ' Positions 10, 11, 15 to 18, 21 to 24, 29, 31 to 34, 42 and 43, and 46 to 100 return
            ' Nothing.
            Get_Ocorrencia_Caixa_SIGCB = Ocorrencia(Nr_Posicao)
        Catch ex As Exception
            Trata_Erros(ex.Message & "-" & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
            ' An exception yields "" here, while an unfilled slot yields Nothing, so callers see
            ' two different empty results for the two cases.
            Get_Ocorrencia_Caixa_SIGCB = ""
        End Try
    End Function


End Class
