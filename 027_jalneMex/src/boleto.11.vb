' Turns a return-file occurrence code and a field or reason position into a fixed description
' string, in two functions of the partial boleto class. Each call builds its own 101-slot array of
' texts and fills only the slots for the code it receives. It then hands back the slot at the
' requested position. Nothing is shared between calls or between the two functions, and they need
' no set-up or call order. Any runtime error is passed to Trata_Erros with the method name, and
' the function returns an empty string.
#Region " Imports "

Imports System
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.VisualBasic
Imports FirebirdSql.Data.FirebirdClient
Imports nMivorio_Componentes

#End Region

Partial Public Class boleto

#Region " Codigos de Ocorrência "

    ''' <summary>
    ''' Returns the description for reason position Nr_Posicao under command code Comando. For
    ''' example, Comando "3" with Nr_Posicao 37 gives "37-CEP Invalido". The same position under
    ''' command "5" gives Nothing, because that case never fills slot 37.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_BB(ByVal Nr_Posicao As Long, ByVal Comando As String) As String

        Try

            ' Bounds 0 to 100 give 101 slots, so Nr_Posicao must lie in 0..100. The array is
            ' rebuilt on every call, so slots from an earlier call never carry over.
            Dim Descricao(100) As String

            If IsNumeric(Comando) Then

                ' CDbl turns the text into a number, and assigning it back to the String parameter
                ' turns it into text again. This normalises forms such as "05" into "5" before the
                ' Select Case. A value that IsNumeric accepts but CDbl cannot turn into a Double
                ' would throw here and reach the Catch.
                Comando = CDbl(Comando)

                ' A numeric code that matches none of the Case lists fills no slot. Every position
                ' in 0..100 then returns Nothing rather than an empty string.
                Select Case Comando

                    ' These five commands share one short list, with gaps at 0, 6 and 8. Position
                    ' 6 under command 7 therefore returns Nothing.
                    Case 5, 6, 7, 8, 15 ' Dados Divergentes Tabela Tarifas-Codigos Validos

                        Descricao(1) = "1-Codigo do Banco"
                        Descricao(2) = "2-Valor do Titulo"
                        Descricao(3) = "3-Nome do Cedente"
                        Descricao(4) = "4-Codigo da Agencia"
                        Descricao(5) = "5-Carteira"
                        Descricao(7) = "7-Data Emissao Titulo"
                        Descricao(9) = "9-Codigo da Moeda"

                    Case 2 ' Expirado abertura saldo/

                        Descricao(0) = "0-Banco Correspondente"
                        Descricao(11) = "11-Identificacao Clientes"
                        Descricao(16) = "16-Agencia Local"
                        Descricao(17) = "17-Purpose"
                        Descricao(18) = "18-Agencia Cobradora"

                    ' Mixes low-numbered field slots (0, 15, 18, 19) with reason slots from 31
                    ' upward. Positions such as 1 or 20 stay unset for commands 9, 10 and 20.
                    Case 9, 10, 20 ' Codigo de Desconto/Data Limite Desconto

                        Descricao(0) = "0-Banco Correspondente"
                        Descricao(15) = "15-Codigo da Moeda"
                        Descricao(18) = "18-Agencia Cobradora"
                        Descricao(19) = "19-Codigo do Carregamento"
                        Descricao(31) = "31-Valor Juros/Multas"
                        Descricao(32) = "32-Comando Movimento Invalido"
                        Descricao(33) = "33-Codigo e Carteira Incompativel"
                        Descricao(34) = "34-Data de Emissao menor que 94"
                        Descricao(46) = "46-Titulo Ja Liquidado/Baixado"
                        Descricao(47) = "47-Valor do Abatimento Incompativel"
                        Descricao(51) = "51-Valor Menor Carteira 40-CA"
                        Descricao(90) = "90-Excesso Digitos Num.Documento "

                    ' The fullest table: slots 1 to 65 are all filled, then scattered slots up to
                    ' 84, and finally 99. Slot 0 is not set here, so position 0 under command 3
                    ' returns Nothing, as do gaps such as 66, 68 and 85 to 98.
                    Case 3 ' Tabela de Tarifas Nao Cadastrada/Expirado QtdMoedas na Tabela-Produto

                        Descricao(1) = "1-Codigo do Banco"
                        Descricao(2) = "2-Valor do Titulo"
                        Descricao(3) = "3-Nome do Cedente"
                        Descricao(4) = "4-Codigo da Agencia"
                        Descricao(5) = "5-Carteira"
                        Descricao(6) = "6-Codigo da Conta"
                        Descricao(7) = "7-Data Emissao Titulo"
                        Descricao(8) = "8-Especie de Documento"
                        Descricao(9) = "9-Prefixo Titulo"
                        Descricao(10) = "10-Nosso Numero"
                        Descricao(11) = "11-Identificacao Clientes"
                        Descricao(12) = "12-Data Vencimento"
                        Descricao(13) = "13-Instrucao Codificada"
                        Descricao(14) = "14-Instrucao Variavel"
                        Descricao(15) = "15-Codigo da Moeda"
                        Descricao(16) = "16-Agencia Local"
                        Descricao(17) = "17-Purpose"
                        Descricao(18) = "18-Agencia Cobradora"
                        Descricao(19) = "19-Codigo do Carregamento"
                        Descricao(20) = "20-Comando Movimento"
                        Descricao(21) = "21-Instrucao Moeda Variavel"
                        Descricao(22) = "22-Valor do Titulo na Moeda"
                        Descricao(23) = "23-Codigo de Desconto"
                        Descricao(24) = "24-Data Limite Desconto"
                        Descricao(25) = "25-Valor do Desconto"
                        Descricao(26) = "26-Data de Pagto./Fator Vencimento"
                        Descricao(27) = "27-Valor IOF"
                        Descricao(28) = "28-Valor do Abatimento"
                        Descricao(29) = "29-Tipo de Cobranca"
                        Descricao(30) = "30-Nr Contrato Seguro"
                        Descricao(31) = "31-Valor Juros/Multas"
                        Descricao(32) = "32-Comando Movimento Invalido"
                        Descricao(33) = "33-Codigo e Carteira Incompativel"
                        Descricao(34) = "34-Data de Emissao menor que 94"
                        Descricao(35) = "35-Valor do Titulo excede Valor Maximo"
                        Descricao(36) = "36-Inclusao Banco(Excede Data)"
                        Descricao(37) = "37-CEP Invalido"
                        Descricao(38) = "38-DDD Invalido"
                        Descricao(39) = "39-Etapa Invalida"
                        Descricao(40) = "40-Codigo Invalido Endereco Cedente p/Correspondencia 1a. menSafs"
                        Descricao(41) = "41-Cgc invalido"
                        Descricao(42) = "42-Cgc ou Nr da Inscrição Sacado Invalido"
                        Descricao(43) = "43-Nome Cedente Nao Alfabetico"
                        Descricao(44) = "44-Cidade Nao Alfabetica"
                        Descricao(45) = "45-Estado Invalido"
                        Descricao(46) = "46-Titulo Ja Liquidado/Baixado"
                        Descricao(47) = "47-Valor do Abatimento Incompativel"
                        Descricao(48) = "48-Dados Logicos/Critica Cosif"
                        Descricao(49) = "49-Codigo Carteira Invalido"
                        Descricao(50) = "50-Carteira nao permite Desconto"
                        Descricao(51) = "51-Valor Menor Carteira 40-CA"
                        Descricao(52) = "52-Agencia Mantenedora Nao Cadastrada"
                        Descricao(53) = "53-Nao existe Agencia Centralizadora"
                        Descricao(54) = "54-Agencia Mantenedora Encerrada"
                        Descricao(55) = "55-Cliente Nao Cadastrado"
                        Descricao(56) = "56-Conta Cobranca Inativa"
                        Descricao(57) = "57-Falta dado reg. Tipo 6 (Identificacao Clientes)"
                        Descricao(58) = "58-Tarifa de Permanencia Nao Cadastrada"
                        Descricao(59) = "59-Codigo Agencia Difere Agencia Depositaria"
                        Descricao(60) = "60-Sem Instrucao de Tarifa"
                        Descricao(61) = "61-Instrucao de Tarifa Nao Cadastrada"
                        Descricao(62) = "62-Titulo Baixa/Liquidado/Nao Localizado(Retorno)"
                        Descricao(63) = "63-Titulo com Valor de Pagamento Invalido"
                        Descricao(64) = "64-Motivo nao informado"
                        Descricao(65) = "65-Numero do Titulo Duplicado"
                        Descricao(67) = "67-Nro Documento/Chave Nao Numerico"
                        Descricao(69) = "69-Contrato Nro Espe NNN/RCCC Nr Especie Invalido"
                        Descricao(70) = "70-Contrato Nro Especie NNN/RCCC Inexistente"
                        Descricao(71) = "71-Contrato Nro Especie NNN/RCCC/ Nr Especie Invalido"
                        Descricao(72) = "72-Carteira Invalida"
                        Descricao(80) = "80-Excesso Tentativas Transmissao (Tente Novamente)"
                        Descricao(81) = "81-Instrucao/Int. Deposit Transmissao Invalido"
                        Descricao(82) = "82-Inadimplente Nao Cadastrado"
                        Descricao(83) = "83-Inadimplente Inativo"
                        Descricao(84) = "84-Cadastro Carta Isencao Invalido/Problemas na Agencia Cliente"
                        Descricao(99) = "99-Danificado(Contactar Agencia BB)"

                    ' Command 72 fills only slots 0 and 52, so any other position returns Nothing.
                    Case 72

                        ' Carteira Invalida 

                        Descricao(0) = "0-Banco Correspondente"
                        Descricao(52) = "52-Agencia Mantenedora Nao Cadastrada"

                End Select

            Else

                ' Only slot 0 gets a value for non-numeric input. Position 0 returns "", and every
                ' other position in range returns Nothing.
                Descricao(0) = ""

            End If

            ' Assigning to the function name sets the return value. An Nr_Posicao below 0 or above
            ' 100 raises an index error here, which the Catch turns into "".
            Get_Motivo_Ocorrencia_BB = Descricao(Nr_Posicao)

        Catch Exc As Exception

            ' Appends the current method's name after two line breaks so the error text shows
            ' where it came from. An empty second argument is passed.
            Call Trata_Erros(Exc.Message & vbNewLine & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name, "")

            ' Callers get "" on any failure, so they cannot tell an error from a blank
            ' description.
            Get_Motivo_Ocorrencia_BB = ""

        End Try

    End Function

    ''' <summary>
    ''' Same lookup pattern, but the table is chosen by Nr_Tipo_Documento instead of a command
    ''' string, and there is no numeric check. For example, type 1 with position 7 gives "7-Codigo
    ''' Registro", while type 2 with position 7 gives "07-Instrucao Invalida".
    ''' </summary>
    Public Function Get_Ocorrencia_HSBC(ByVal Nr_Posicao As Long, ByVal Nr_Tipo_Documento As Long) As String

        Try

            ' Per-call array with slots 0 to 100, so Nr_Posicao must stay in that range.
            Dim Descricao(100) As String

            Select Case Nr_Tipo_Documento

                ' Type 1 fills a scattered set of slots from 2 to 74. Unfilled positions such as
                ' 1, 4, 5, 8 or 40 return Nothing.
                Case 1

                    Descricao(2) = "2-Codigo da Ocorrencia Invalido"

                    Descricao(3) = "3-Codigo de Registro Detalhe Invalido"

                    Descricao(6) = "6-Codigo Remessa/Movimento Invalido"

                    Descricao(7) = "7-Codigo Registro"

                    Descricao(9) = "9-Valor Titulo Maior que Limite"
                    Descricao(10) = "10-Campo Nao Numerico"

                    Descricao(11) = "11-Tipo e Num. Inscricao Cedente Inv."
                    Descricao(12) = "12-Cliente Ausente Arquivo Cadastro"
                    Descricao(13) = "13-Moeda Invalida"

                    Descricao(14) = "14-Sequencia Registro Invalida"
                    Descricao(15) = "15-Faixa CGC/CPF Cedente Inv."
                    Descricao(16) = "16-Cod Caracteristica Titulo Inv."
                    Descricao(17) = "17-Titulo Menor que Limite Minimo"
                    Descricao(18) = "18-Falta Registro Controle Transmissao"

                    Descricao(21) = "21-Remessa c/Registro Trailler Invalida"
                    Descricao(22) = "22-Remessa c/Contador Invalido"
                    Descricao(23) = "23-Tipo Documento Inconsistente Parametro"

                    Descricao(27) = "27-Codigo Empresa Diferente"

                    Descricao(31) = "31-Nr Linhas Remessa Menor Limite Min."
                    Descricao(32) = "32-Rejeicao de Prorrogacao de Prazo"
                    Descricao(33) = "33-Tipo Populacao Nao Permitido"

                    Descricao(36) = "36-Remessa Possui Cod. Duplicado"
                    Descricao(37) = "37-Banco Emissor Invalido"
                    Descricao(38) = "38-USO Exclusivo FEBRABAN"

                    Descricao(39) = "39-Prazo de Protesto Invalido"
                    Descricao(49) = "49-Codigo de Moeda nao equivalente ao do Titulo"
                    Descricao(69) = "69-Tipo Impressao Invalido"
                    Descricao(70) = "70-Chave Digit. ou Juncao Invalido"
                    Descricao(71) = "71-Dist. Eletronica Invalida"
                    Descricao(72) = "72-Agencia Emissora Nao Processou"

                    Descricao(73) = "73-Campo Nro da Prestacao Duplicado"
                    Descricao(74) = "74-Nro Bloqueto Remessa Duplicada"

                ' Every type other than 1, including 0 and negative values, gets the same three
                ' slots. So position 6 returns "06-Codigo Invalido" for type 2 and type 99 alike.
                Case Else

                    ' These texts use a two-digit prefix, unlike the type 1 texts, so callers
                    ' matching on the text must expect both forms.
                    Descricao(6) = "06-Codigo Invalido"
                    Descricao(7) = "07-Instrucao Invalida"
                    Descricao(8) = "08-Registro Inconsistente"

            End Select

            ' Returns the chosen slot, or Nothing for an unfilled one. A position outside 0..100
            ' throws and is handled below.
            Get_Ocorrencia_HSBC = Descricao(Nr_Posicao)

        Catch Exc As Exception

            ' Same error reporting as the other lookup: the message plus the method name go to
            ' Trata_Erros.
            Call Trata_Erros(Exc.Message & vbNewLine & vbNewLine & Reflection.MethodBase.GetCurrentMethod().Name, "")

            ' Falls back to "" so the caller always receives a string after a failure.
            Get_Ocorrencia_HSBC = ""

        End Try

    End Function

#End Region

End Class
