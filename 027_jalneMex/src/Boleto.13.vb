' Converts bank return codes into text and computes the check digits for boleto numbers in a
' partial class. The two lookup functions rebuild a fixed Portuguese text table on every call and
' index it by the caller's code. The check-digit functions come in two groups. Mod-10 variants
' weight digits 2,1,2,… from the right and sum the digits of each product. Mod-11 variants pick
' one of three weight cycles by a caller-supplied code, then finish with a different remainder
' rule per variant. Every function catches its own exceptions, passes the message plus the method
' name to Trata_Erros, and returns an empty string or "0" instead of throwing.
#Region "Imports"
Imports System
Imports ADODB
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Math
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml.XPath
Imports System.Xml.Serialization
#End Region

Partial Public Class boleto

#Region "Ocorrencia Mercantil"

    ''' <summary>
    ''' Maps a numeric occurrence code to its description. The table is local and rebuilt on each
    ''' call, so nothing is cached or shared between calls.
    ''' </summary>
    Public Function Get_Ocorrencia_Mercantil(ByVal Nr_Posicao As Long) As String

        Try

            ' Bounds 0 to 100 give 101 slots, and only 23 of them are filled. An unassigned code
            ' such as 5 or 50 returns Nothing, not an empty string, so callers that concatenate or
            ' compare should allow for that.
            Dim Tabela_Ocorrencias(100) As String

            Tabela_Ocorrencias(2) = "Retorno Processado a Credito do Cedente"
            Tabela_Ocorrencias(3) = "Entrada de Titulos ou Pedido de Liquidacao ou Devolucao"
            Tabela_Ocorrencias(4) = "Confirmacao do Recebimento de Instrucao Protestar Titulo"
            Tabela_Ocorrencias(6) = "Liquidacao Normal"
            Tabela_Ocorrencias(9) = "Baixa Solicitada ou Tarifada"
            Tabela_Ocorrencias(10) = "Baixa Entregue no Banco"
            Tabela_Ocorrencias(12) = "Abatimento Concedido"
            Tabela_Ocorrencias(13) = "Abatimento Cancelado"
            Tabela_Ocorrencias(14) = "Vencimento Alterado Mediante Solicitacao do Sacado"
            Tabela_Ocorrencias(15) = "Liquidacao em Cartorio"
            Tabela_Ocorrencias(16) = "Alteracao de dados de Titulo em Carteira"
            Tabela_Ocorrencias(19) = "Confirmacao da Instrucao Protestar Titulo"
            Tabela_Ocorrencias(22) = "Alteracao de Dados de Boleto"
            Tabela_Ocorrencias(23) = "Titulo Enviado por Aviso Bancario"
            Tabela_Ocorrencias(24) = "Entrada de Titulo Rejeitada"
            Tabela_Ocorrencias(31) = "Conciliacao de Bancos"
            Tabela_Ocorrencias(55) = "Sustar Protesto Alegacoes do Sacado"
            Tabela_Ocorrencias(56) = "Baixa Solicitada ou Tarifada"
            Tabela_Ocorrencias(65) = "Manutencao para Pesquisa"
            Tabela_Ocorrencias(67) = "Manutencao para Pesquisa, Nome Ok Endereco"
            Tabela_Ocorrencias(83) = "Retirada de Cartorio e Manutencao em Carteira"
            Tabela_Ocorrencias(84) = "Protesto Sustado por Liminar"
            Tabela_Ocorrencias(85) = "Protesto Sustado por Falecimento do Sacado"

            ' The Long index is narrowed to Integer. A code below 0 or above 100 raises
            ' IndexOutOfRangeException, which the Catch turns into a logged error and a "" result.
            Return Tabela_Ocorrencias(Nr_Posicao)


        Catch Err As Exception

            ' The method name from reflection is appended so the log shows which lookup failed.
            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return ""

        End Try
    End Function

#End Region

#Region "Motivos Ocorrencia Mercantil"

    ''' <summary>
    ''' Takes the reason code as a string, as it is read from a return file, and returns its
    ''' description. Non-numeric input gives "" rather than an error.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Mercantil(ByVal Nr_Posicao As String) As String

        Try

            Dim Tabela_Ocorrencias(100) As String

            ' Only numeric text reaches the table. The string is implicitly converted when used as
            ' an index, so "07" and "7" both return entry 7.
            If IsNumeric(Nr_Posicao) = True Then

                Tabela_Ocorrencias(1) = "Codigo Invalido"
                Tabela_Ocorrencias(2) = "Codigo do Convenio Invalido"
                Tabela_Ocorrencias(3) = "Agência/Conta Invalido"
                Tabela_Ocorrencias(4) = "Nosso Numero Fora da Faixa"
                Tabela_Ocorrencias(5) = "Nosso Numero Existente"
                Tabela_Ocorrencias(6) = "Nosso Numero Invalido DV Efetivado Caixa"
                Tabela_Ocorrencias(7) = "Quantidade de Moeda Diferente de 0 para Carteira 6"
                Tabela_Ocorrencias(8) = "Cod Movimento Nao Permitido para Carteira"
                Tabela_Ocorrencias(9) = ""
                Tabela_Ocorrencias(10) = "Existe Nosso Numero Sem Entrada no Bco"
                Tabela_Ocorrencias(11) = "Nosso Numero Fora de Seq Titulo Anterior sem Entrada"
                Tabela_Ocorrencias(12) = "Inclusao de Titulo com a Carteira 7"
                Tabela_Ocorrencias(13) = "Inclusao de Registro com Data de Vencimento Inferior a Data Limite do Inicio da Contagem de Dias para Baixa Automatica ou Devolucao"
                Tabela_Ocorrencias(14) = "Alteracao de Vencimento Para um Titulo com Data de Vencimento Inferior a Data Limite do Inicio da Contagem de Dias para Baixa Automatica"
                Tabela_Ocorrencias(15) = "Alteracao de Vencimento para um Titulo cuja situacao ja consta como Vencido a Prazo no Cadastro do Banco"
                Tabela_Ocorrencias(16) = "Valor do IOC/IOF nao Numerico"
                Tabela_Ocorrencias(17) = "Numero de Identificacao de Inscricao do Sacado Invalido"
                Tabela_Ocorrencias(18) = "Nome do Sacado nao Informado"
                Tabela_Ocorrencias(19) = "Tipo/Numero de Instrucao Invalido"
                Tabela_Ocorrencias(20) = "Aguardando definicao de Agencia para Envio de Titulo a Cartorio"
                Tabela_Ocorrencias(21) = ""
                Tabela_Ocorrencias(22) = "Inclusao Cancelada Apresentado no primeiro arquivo entregue ao Cliente apos processamento da Inclusao"
                Tabela_Ocorrencias(23) = ""
                Tabela_Ocorrencias(24) = ""
                Tabela_Ocorrencias(25) = ""
                Tabela_Ocorrencias(25) = "Nao apresentado o Aviso de Desconto de Cred.de liquidado Atrasado"
                Tabela_Ocorrencias(40) = "Codigo de Moeda Diferente de Cruzeiro Transacao cancelada"
                Tabela_Ocorrencias(41) = "Abatimento igual ou maior que o Valor do Titulo Transacao cancelada"
                Tabela_Ocorrencias(42) = "Juros Maior que 20 da quantia de Moeda Por Dia de Atraso"
                Tabela_Ocorrencias(43) = "Titulo nao passivo de Protesto Transacao cancelada"
                Tabela_Ocorrencias(44) = "Valor do Titulo igual a Zeros Transacao cancelada"
                Tabela_Ocorrencias(45) = "Nome do Cedente nao informado ou deslocado"
                Tabela_Ocorrencias(46) = "Tipo/Numero da Inscricao do Sacadol nao informado Transacao cancelada"
                Tabela_Ocorrencias(47) = "Valor do Abatimento maior ou igual ao Valor do Titulo Transacao cancelada"
                Tabela_Ocorrencias(48) = "Nosso Numero Invalido"
                Tabela_Ocorrencias(49) = "Nosso Numero Duplicado"
                Tabela_Ocorrencias(50) = "Nosso Numero com faixa ja utilizada por Outra Empresa"
                Tabela_Ocorrencias(51) = "Titulo Vencido Valor Minimo R$ 2,50 ou VL acima do VL previsto art. 53 do Reg. Cob de Dep. Bancarios"
                Tabela_Ocorrencias(58) = "Numero da Agência Cedente incompleto"
                Tabela_Ocorrencias(59) = "Numero da Conta Corrente Cedente incompleto"
            Else
                ' Non-numeric input is redirected to slot 0, which is set to "" just below. This
                ' makes blank or alphabetic codes return an empty description instead of throwing.
                Nr_Posicao = 0
                Tabela_Ocorrencias(0) = ""
            End If
            ' Numeric codes that were never filled, such as 30 or 55, return Nothing. Codes above
            ' 100 throw and fall into the Catch, which returns "".
            Return Tabela_Ocorrencias(Nr_Posicao)

        Catch Err As Exception

            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return ""

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Computes a single mod-10 check digit for a digit string and returns it as text, for example
    ''' "4". An empty string skips the loop, leaves the sum at 0 and yields "0". A character that
    ''' CDbl cannot convert throws, and the Catch then returns "0".
    ''' </summary>
    Public Function DV_Mod10(ByVal Valor As String) As String
        'Rotina que com base no módulo 10 calcula o DV de cada campo do codigo de barras
        Try

            Dim intSoma As Integer, bytCalc As Byte, shtFator As Byte, shtResto As Integer, shtParcial As Integer
            Dim R As Integer

            ' The rightmost digit always gets weight 2, whatever the length of the string.
            shtFator = 2

            For R = Len(Valor) To 1 Step -1

                shtParcial = CDbl(Mid(Valor, R, 1)) * shtFator
                ' Subtracting 9 from a two-digit product equals adding its digits, for example 7×2
                ' = 14, which becomes 5.
                If shtParcial > 9 Then shtParcial = shtParcial - 9

                intSoma = intSoma + shtParcial

                ' Flipping between 2 and 1 after each digit gives the weights 2,1,2,1,… moving
                ' leftwards.
                If shtFator = 1 Then shtFator = 2 Else shtFator = 1

            Next

            ' The sum is held in a Byte here. A digit sum above 255, or one that passes 255 when
            ' rounded up on the next line, raises OverflowException, and the Catch then returns
            ' "0".
            bytCalc = CByte(intSoma)

            ' Raises the sum to the next multiple of ten, so the difference on the next line is
            ' the digit. For "261533" the weighted digits give 6+3+1+1+3+2 = 16, which rounds up
            ' to 20, giving 4. A sum already ending in 0 gives 0.
            If ((intSoma Mod 10) > 0) Then bytCalc = bytCalc + (10 - (intSoma Mod 10))
            shtResto = bytCalc - intSoma

            ' shtResto is an Integer that is implicitly converted to the String return type.
            Return shtResto

        Catch Err As Exception

            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return 0

        End Try
    End Function


    ''' <summary>
    ''' Computes a mod-11 check value using weights that start at 4 on the leftmost digit. The
    ''' result is 11 minus the remainder, and values 10 and 11 are returned as they are, so callers
    ''' must map them if a single digit is required.
    ''' </summary>
    Public Function DV_Mod11(ByVal Valor As String) As String

        Try

            Dim FatorMult As Byte, ValorMult As Integer, Byte_Modulo As Byte, Int_Fator As Integer

            ' The weights run 4,3,2,9,8,7,6,5,4,3,2,9,… from the left, because the factor drops by
            ' one per digit and wraps from 1 back to 9.
            FatorMult = 4

            For Int_Fator = 1 To Len(Valor)
                ValorMult = ValorMult + (CDbl(Mid(Valor, Int_Fator, 1)) * FatorMult)
                FatorMult = FatorMult - 1
                If FatorMult < 2 Then FatorMult = 9
            Next

            ' Result range is 1 to 11. For "123": 1×4 + 2×3 + 3×2 = 16, 16 mod 11 = 5, 11 − 5 = 6.
            ' An all-zero or empty string gives 11.
            Byte_Modulo = CByte(11 - (ValorMult Mod 11))

            Return Byte_Modulo

        Catch Err As Exception

            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return 0

        End Try

    End Function

#Region "Verificadores Nosso Número"

    ''' <summary>
    ''' Shared copy of the same algorithm as DV_Mod10, callable without an instance. It gives the
    ''' same digit, the same "0" for empty input, and the same overflow behaviour for large digit
    ''' sums.
    ''' </summary>
    Public Shared Function Modulo_10(ByVal Valor As String) As String
        'Rotina que com base no módulo 10 calcula o DV de cada campo do codigo de barras
        Try

            Dim intSoma As Integer, bytCalc As Byte, shtFator As Byte, shtResto As Integer, shtParcial As Integer '* 2 + 1 * 2 + ... *2
            Dim R As Integer

            shtFator = 2

            For R = Len(Valor) To 1 Step -1

                shtParcial = CDbl(Mid(Valor, R, 1)) * shtFator
                If shtParcial > 9 Then : shtParcial = shtParcial - 9
                End If

                intSoma = intSoma + shtParcial

                If shtFator = 1 Then : shtFator = 2 : Else : shtFator = 1
                End If

            Next

            bytCalc = CByte(intSoma)

            If ((intSoma Mod 10) > 0) Then : bytCalc = bytCalc + ((10 - (intSoma Mod 10)))
            End If
            shtResto = bytCalc - intSoma

            Return shtResto

        Catch Err As Exception

            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Mod-11 check digit over one of three weight cycles chosen by Nr_Pesos (9, 7 or 4). The
    ''' remainder is taken of the sum times ten, so the result is "0" to "10". Non-digit characters
    ''' or a Nothing argument end in the Catch, which returns "0".
    ''' </summary>
    Public Shared Function Modulo_11(ByVal intNumero As String, ByVal Nr_Pesos As Long) As String

        Dim strObjeto As String
        Dim Objeto_Caracter As String
        Dim intSoma As Integer
        Dim R As Integer
        Dim DV As Integer
        Dim Resto As Integer
        Dim shtFator1(42) As Integer
        Dim shtFator2(32) As Integer
        Dim shtFator3(20) As Integer

        ' shtFator1 cycles 2 to 9 over 43 entries, and is used when Nr_Pesos is 9. Input longer
        ' than 43 digits runs past the table, throws, and is reported through the Catch.
        Try

            'Definição dos pesos
            shtFator1(0) = 2
            shtFator1(1) = 3
            shtFator1(2) = 4
            shtFator1(3) = 5
            shtFator1(4) = 6
            shtFator1(5) = 7
            shtFator1(6) = 8
            shtFator1(7) = 9
            shtFator1(8) = 2
            shtFator1(9) = 3
            shtFator1(10) = 4
            shtFator1(11) = 5
            shtFator1(12) = 6
            shtFator1(13) = 7
            shtFator1(14) = 8
            shtFator1(15) = 9
            shtFator1(16) = 2
            shtFator1(17) = 3
            shtFator1(18) = 4
            shtFator1(19) = 5
            shtFator1(20) = 6
            shtFator1(21) = 7
            shtFator1(22) = 8
            shtFator1(23) = 9
            shtFator1(24) = 2
            shtFator1(25) = 3
            shtFator1(26) = 4
            shtFator1(27) = 5
            shtFator1(28) = 6
            shtFator1(29) = 7
            shtFator1(30) = 8
            shtFator1(31) = 9
            shtFator1(32) = 2
            shtFator1(33) = 3
            shtFator1(34) = 4
            shtFator1(35) = 5
            shtFator1(36) = 6
            shtFator1(37) = 7
            shtFator1(38) = 8
            shtFator1(39) = 9
            shtFator1(40) = 2
            shtFator1(41) = 3
            shtFator1(42) = 4

            ' shtFator2 cycles 2 to 7 over 33 entries, and is used when Nr_Pesos is 7.
            shtFator2(0) = 2
            shtFator2(1) = 3
            shtFator2(2) = 4
            shtFator2(3) = 5
            shtFator2(4) = 6
            shtFator2(5) = 7
            shtFator2(6) = 2
            shtFator2(7) = 3
            shtFator2(8) = 4
            shtFator2(9) = 5
            shtFator2(10) = 6
            shtFator2(11) = 7
            shtFator2(12) = 2
            shtFator2(13) = 3
            shtFator2(14) = 4
            shtFator2(15) = 5
            shtFator2(16) = 6
            shtFator2(17) = 7
            shtFator2(18) = 2
            shtFator2(19) = 3
            shtFator2(20) = 4
            shtFator2(21) = 5
            shtFator2(22) = 6
            shtFator2(23) = 7
            shtFator2(24) = 2
            shtFator2(25) = 3
            shtFator2(26) = 4
            shtFator2(27) = 5
            shtFator2(28) = 6
            shtFator2(29) = 7
            shtFator2(30) = 2
            shtFator2(31) = 3
            shtFator2(32) = 4

            ' shtFator3 repeats 3,7,9,1 over 21 entries, and is used when Nr_Pesos is 4. Input
            ' longer than 21 digits throws on this table.
            shtFator3(0) = 3
            shtFator3(1) = 7
            shtFator3(2) = 9
            shtFator3(3) = 1
            shtFator3(4) = 3
            shtFator3(5) = 7
            shtFator3(6) = 9
            shtFator3(7) = 1
            shtFator3(8) = 3
            shtFator3(9) = 7
            shtFator3(10) = 9
            shtFator3(11) = 1
            shtFator3(12) = 3
            shtFator3(13) = 7
            shtFator3(14) = 9
            shtFator3(15) = 1
            shtFator3(16) = 3
            shtFator3(17) = 7
            shtFator3(18) = 9
            shtFator3(19) = 1
            shtFator3(20) = 3


            strObjeto = intNumero.ToString
            intSoma = 0
            R = 0

            ' Digits are read from right to left while R counts up from 0, so the rightmost digit
            ' always takes the first weight of the chosen cycle.
            For I As Integer = Len(strObjeto) - 1 To 0 Step -1

                ' The three tests are independent. A Nr_Pesos value other than 9, 7 or 4 adds
                ' nothing, leaves the sum at 0 and returns "0".
                If Nr_Pesos = 9 Then

                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator1(R))

                End If

                If Nr_Pesos = 7 Then

                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator2(R))

                End If

                If Nr_Pesos = 4 Then

                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator3(R))

                End If

                R += 1

            Next I

            Dim intResto As Integer

            ' Since 10 ≡ −1 (mod 11), this equals (11 − sum mod 11) mod 11. With Nr_Pesos 9 and
            ' "123": 3×2 + 2×3 + 1×4 = 16, and 160 mod 11 = 6, matching 11 − 5. A remainder of 10
            ' is returned as "10".
            intResto = (intSoma * 10) Mod 11

            Resto = intResto

            DV = Resto

            ' Assigning the function name sets the return value, so control falls through End Try
            ' with the digit as text.
            Modulo_11 = DV.ToString

        Catch Err As Exception

            ' The Catch returns the Integer 0, which reaches callers as the string "0",
            ' indistinguishable from a genuine zero digit.
            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Uses the same weight tables and right-to-left summation as Modulo_11, but a different final
    ''' rule. Remainders 0 and 1 give 0, and every other remainder r gives 11 − r, so the result is
    ''' always a single digit 0 to 9.
    ''' </summary>
    Public Shared Function Modulo_11_Santander(ByVal intNumero As String, ByVal Nr_Pesos As Long) As String

        Dim shtFator1(42) As Integer
        Dim shtFator2(32) As Integer
        Dim shtFator3(20) As Integer
        Dim strObjeto As String
        Dim Objeto_Caracter As Char
        Dim intSoma As Integer
        Dim DV As Integer
        Dim Resto As Integer



        Try

            'define os pesos
            shtFator1(0) = 2
            shtFator1(1) = 3
            shtFator1(2) = 4
            shtFator1(3) = 5
            shtFator1(4) = 6
            shtFator1(5) = 7
            shtFator1(6) = 8
            shtFator1(7) = 9
            shtFator1(8) = 2
            shtFator1(9) = 3
            shtFator1(10) = 4
            shtFator1(11) = 5
            shtFator1(12) = 6
            shtFator1(13) = 7
            shtFator1(14) = 8
            shtFator1(15) = 9
            shtFator1(16) = 2
            shtFator1(17) = 3
            shtFator1(18) = 4
            shtFator1(19) = 5
            shtFator1(20) = 6
            shtFator1(21) = 7
            shtFator1(22) = 8
            shtFator1(23) = 9
            shtFator1(24) = 2
            shtFator1(25) = 3
            shtFator1(26) = 4
            shtFator1(27) = 5
            shtFator1(28) = 6
            shtFator1(29) = 7
            shtFator1(30) = 8
            shtFator1(31) = 9
            shtFator1(32) = 2
            shtFator1(33) = 3
            shtFator1(34) = 4
            shtFator1(35) = 5
            shtFator1(36) = 6
            shtFator1(37) = 7
            shtFator1(38) = 8
            shtFator1(39) = 9
            shtFator1(40) = 2
            shtFator1(41) = 3
            shtFator1(42) = 4

            shtFator2(0) = 2
            shtFator2(1) = 3
            shtFator2(2) = 4
            shtFator2(3) = 5
            shtFator2(4) = 6
            shtFator2(5) = 7
            shtFator2(6) = 2
            shtFator2(7) = 3
            shtFator2(8) = 4
            shtFator2(9) = 5
            shtFator2(10) = 6
            shtFator2(11) = 7
            shtFator2(12) = 2
            shtFator2(13) = 3
            shtFator2(14) = 4
            shtFator2(15) = 5
            shtFator2(16) = 6
            shtFator2(17) = 7
            shtFator2(18) = 2
            shtFator2(19) = 3
            shtFator2(20) = 4
            shtFator2(21) = 5
            shtFator2(22) = 6
            shtFator2(23) = 7
            shtFator2(24) = 2
            shtFator2(25) = 3
            shtFator2(26) = 4
            shtFator2(27) = 5
            shtFator2(28) = 6
            shtFator2(29) = 7
            shtFator2(30) = 2
            shtFator2(31) = 3
            shtFator2(32) = 4

            shtFator3(0) = 3
            shtFator3(1) = 7
            shtFator3(2) = 9
            shtFator3(3) = 1
            shtFator3(4) = 3
            shtFator3(5) = 7
            shtFator3(6) = 9
            shtFator3(7) = 1
            shtFator3(8) = 3
            shtFator3(9) = 7
            shtFator3(10) = 9
            shtFator3(11) = 1
            shtFator3(12) = 3
            shtFator3(13) = 7
            shtFator3(14) = 9
            shtFator3(15) = 1
            shtFator3(16) = 3
            shtFator3(17) = 7
            shtFator3(18) = 9
            shtFator3(19) = 1
            shtFator3(20) = 3


            strObjeto = intNumero.ToString
            intSoma = 0
            Dim R As Integer = 0

            ' The summation is identical to Modulo_11, including the table-length limits and the
            ' zero sum for an unsupported Nr_Pesos.
            For I As Integer = Len(strObjeto) - 1 To 0 Step -1

                If Nr_Pesos = 9 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator1(R))
                End If


                If Nr_Pesos = 7 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator2(R))
                End If


                If Nr_Pesos = 4 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator3(R))
                End If

                R = R + 1

            Next I

            Dim intResto As Integer
            intResto = intSoma Mod 11
            ' For Nr_Pesos 7 and "12345": 5×2 + 4×3 + 3×4 + 2×5 + 1×6 = 50, and 50 mod 11 = 6. The
            ' Else branch gives 6 − 11 = −5, negated to 5. Remainder 10 maps to 1, which is the
            ' same as 11 − 10.
            Select Case intResto
                Case 0, 1 : intResto = 0
                Case 10 : intResto = 1
                Case Else
                    ' Subtracting 11 and then flipping the sign is just 11 − r, since r is at most
                    ' 9 on this branch.
                    intResto = intResto - 11
                    If intResto < 0 Then

                        intResto = intResto * (-1)

                    End If
            End Select

            DV = intResto

            Modulo_11_Santander = DV.ToString

        Catch Err As Exception
            Call Trata_Erros(Err.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Performs exactly the same weighting, summation and remainder mapping as Modulo_11_Santander.
    ''' Both return the same digit for the same arguments, and changing one does not change the
    ''' other.
    ''' </summary>
    Public Shared Function Modulo_11_Sicoob(ByVal intNumero As String, ByVal Nr_Pesos As Long) As String

        Dim shtFator1(42) As Integer
        Dim shtFator2(32) As Integer
        Dim shtFator3(20) As Integer
        Dim strObjeto As String
        Dim Objeto_Caracter As Char
        Dim intSoma As Integer
        Dim DV As Integer
        Dim Resto As Integer



        Try

            'define os pesos
            shtFator1(0) = 2
            shtFator1(1) = 3
            shtFator1(2) = 4
            shtFator1(3) = 5
            shtFator1(4) = 6
            shtFator1(5) = 7
            shtFator1(6) = 8
            shtFator1(7) = 9
            shtFator1(8) = 2
            shtFator1(9) = 3
            shtFator1(10) = 4
            shtFator1(11) = 5
            shtFator1(12) = 6
            shtFator1(13) = 7
            shtFator1(14) = 8
            shtFator1(15) = 9
            shtFator1(16) = 2
            shtFator1(17) = 3
            shtFator1(18) = 4
            shtFator1(19) = 5
            shtFator1(20) = 6
            shtFator1(21) = 7
            shtFator1(22) = 8
            shtFator1(23) = 9
            shtFator1(24) = 2
            shtFator1(25) = 3
            shtFator1(26) = 4
            shtFator1(27) = 5
            shtFator1(28) = 6
            shtFator1(29) = 7
            shtFator1(30) = 8
            shtFator1(31) = 9
            shtFator1(32) = 2
            shtFator1(33) = 3
            shtFator1(34) = 4
            shtFator1(35) = 5
            shtFator1(36) = 6
            shtFator1(37) = 7
            shtFator1(38) = 8
            shtFator1(39) = 9
            shtFator1(40) = 2
            shtFator1(41) = 3
            shtFator1(42) = 4

            shtFator2(0) = 2
            shtFator2(1) = 3
            shtFator2(2) = 4
            shtFator2(3) = 5
            shtFator2(4) = 6
            shtFator2(5) = 7
            shtFator2(6) = 2
            shtFator2(7) = 3
            shtFator2(8) = 4
            shtFator2(9) = 5
            shtFator2(10) = 6
            shtFator2(11) = 7
            shtFator2(12) = 2
            shtFator2(13) = 3
            shtFator2(14) = 4
            shtFator2(15) = 5
            shtFator2(16) = 6
            shtFator2(17) = 7
            shtFator2(18) = 2
            shtFator2(19) = 3
            shtFator2(20) = 4
            shtFator2(21) = 5
            shtFator2(22) = 6
            shtFator2(23) = 7
            shtFator2(24) = 2
            shtFator2(25) = 3
            shtFator2(26) = 4
            shtFator2(27) = 5
            shtFator2(28) = 6
            shtFator2(29) = 7
            shtFator2(30) = 2
            shtFator2(31) = 3
            shtFator2(32) = 4

            shtFator3(0) = 3
            shtFator3(1) = 7
            shtFator3(2) = 9
            shtFator3(3) = 1
            shtFator3(4) = 3
            shtFator3(5) = 7
            shtFator3(6) = 9
            shtFator3(7) = 1
            shtFator3(8) = 3
            shtFator3(9) = 7
            shtFator3(10) = 9
            shtFator3(11) = 1
            shtFator3(12) = 3
            shtFator3(13) = 7
            shtFator3(14) = 9
            shtFator3(15) = 1
            shtFator3(16) = 3
            shtFator3(17) = 7
            shtFator3(18) = 9
            shtFator3(19) = 1
            shtFator3(20) = 3


            strObjeto = intNumero.ToString
            intSoma = 0
            Dim R As Integer = 0

            For I As Integer = Len(strObjeto) - 1 To 0 Step -1

                If Nr_Pesos = 9 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator1(R))
                End If


                If Nr_Pesos = 7 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator2(R))
                End If


                If Nr_Pesos = 4 Then
                    intSoma = intSoma + (Convert.ToInt32(strObjeto.ToCharArray.GetValue(I).ToString) * shtFator3(R))
                End If

                R = R + 1

            Next I

            Dim intResto As Integer
            intResto = intSoma Mod 11

            ' Remainders 0 and 1 give 0, 10 gives 1, and 2 to 9 give 11 − r. An empty input string
            ' has a sum of 0 and so returns "0".
            Select Case intResto
                Case 0, 1 : intResto = 0
                Case 10 : intResto = 1
                Case Else
                    '4 = 11 - 7
                    intResto = intResto - 11
                    If intResto < 0 Then

                        intResto = intResto * (-1)

                    End If
            End Select

            DV = intResto

            Modulo_11_Sicoob = DV.ToString

        Catch ex As Exception
            ' As in the other variants, the message and method name go to Trata_Erros, and the
            ' caller receives "0".
            Call Trata_Erros(ex.Message & " | Sub : " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Return 0
        End Try

    End Function


#End Region

End Class
