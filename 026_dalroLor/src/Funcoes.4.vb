' Collects shared helpers for forms and business code: reading due-day and installment settings
' for a payment form or an agreement from the database, scanning a form's ErrorProvider for
' pending TextBox and ComboBox errors, checking a Brazilian CPF's check digits, gating use on the
' C: volume serial being registered, probing internet access, spelling a currency amount in
' Portuguese words, and deriving a digit code from an encrypted number. The database helpers share
' one pattern: a client-side ADODB.Recordset on ConexaoBd.CnBanco, an SQL string handed to
' Abrir_RecordSet, then closing the recordset. The database and ErrorProvider routines catch
' exceptions and report them through Trata_Erros or TratarException, so a Boolean one that fails
' returns its default False instead of throwing. Several routines write progress text to
' frm_Principal.st_Status, so the main form must exist before they run. NumeroToExtenso builds its
' words through the private getInteger and getDecimal.
Imports System.ArgumentException
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Deployment.Application
Imports System.Reflection
Imports System.IO.Ports
Imports System.Xml.Serialization
Imports System.Text
Imports System.Security.Cryptography
Imports System.Data.Linq
Imports System.Data.Common
Imports System.Management
Imports Newtonsoft.Json.Linq
Imports System.Web.HttpUtility
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.UtilitarioNumero
Imports System.Web.Services.Protocols
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios.Rentabilidade

Partial Public Module Funcoes

    ''' <summary>
    ''' Looks up the default due day of a payment form and writes it into Nr_Melhor_Dia as two
    ''' digits. When no row matches, or the stored day is zero or NULL (ISNULL maps NULL to 0),
    ''' Nr_Melhor_Dia keeps whatever value the caller passed in.
    ''' </summary>
    Public Sub Calcula_Melhor_Dia_Forma_Pagamento(Cd_Forma_Pagamento As Long, ByRef Nr_Melhor_Dia As String)

        Try
            Dim Coluna1 As New ADODB.Recordset
            Dim Sql As String = ""
            With Coluna1

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real number of rows; a
                ' server-side cursor can report -1, which would fail the > 0 test below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'VERIFICA DIAS
                Sql = "SELECT" &
                     " ISNULL(NR_DIA_PADRAO_VENCIMENTO,0) AS NR_MELHOR_DIA" &
                " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                " WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento & ")"

                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Coluna1, Sql)

                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If CDbl(.Fields("NR_MELHOR_DIA").Value) > 0 Then
                        ' The "00" format pads single-digit days, so a stored 5 becomes "05" and
                        ' 15 stays "15".
                        Nr_Melhor_Dia = Format(CDbl(.Fields("NR_MELHOR_DIA").Value), "00")
                    End If
                End If

                .Close()
            End With
            Coluna1 = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as Calcula_Melhor_Dia_Forma_Pagamento but for an agreement row, also returning
    ''' the minimum number of days before a due date. Nr_Minimo_Dia is written only when the due day
    ''' itself is positive, so a zero due day leaves both outputs untouched.
    ''' </summary>
    Public Sub Calcula_Melhor_Dia_Convenio(Cd_Convenio As Long, ByRef Nr_Melhor_Dia As String, ByRef Nr_Minimo_Dia As String)

        Try
            Dim Coluna1 As New ADODB.Recordset
            Dim Sql As String = ""
            With Coluna1

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'VERIFICA DIAS
                Sql = "SELECT" &
                     " ISNULL(NR_DIA_VENCIMENTO,0) AS NR_MELHOR_DIA, NR_DIAS_MINIMO_VENCIMENTO" &
                " FROM DBO.TBL_CONVENIOS" &
                " WHERE (CD_CONVENIO = " & Cd_Convenio & ")"

                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Coluna1, Sql)

                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If CDbl(.Fields("NR_MELHOR_DIA").Value) > 0 Then
                        Nr_Melhor_Dia = Format(CDbl(.Fields("NR_MELHOR_DIA").Value), "00")
                        ' NR_DIAS_MINIMO_VENCIMENTO is not wrapped in ISNULL, so a NULL there
                        ' makes CDbl throw; control jumps to the Catch with Nr_Melhor_Dia already
                        ' assigned and Nr_Minimo_Dia unchanged.
                        If CDbl(.Fields("NR_DIAS_MINIMO_VENCIMENTO").Value) > 0 Then
                            Nr_Minimo_Dia = Format(CDbl(.Fields("NR_DIAS_MINIMO_VENCIMENTO").Value), "00")
                        End If
                    End If
                End If

                .Close()
            End With
            Coluna1 = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a leaf TextBox or ComboBox in the list has non-blank error text on
    ''' Provider. Controls are matched by TypeName, which gives the runtime class name, so a class
    ''' derived from TextBox or ComboBox does not match. Container controls are handed to a
    ''' recursive call over their children, ordered by TabIndex.
    ''' </summary>
    Private Function Verifica_ErrorProvider_Interno(ControleInterno As List(Of Control), Provider As ErrorProvider) As Boolean

        Try

            Dim c As Boolean = False
            For Each ctl As Control In ControleInterno
                If ctl.HasChildren = True Then
                    Verifica_ErrorProvider_Interno(New List(Of Control)(calviFen.Configuracoes.Configuracao.Obter_Controles(Of Control)(ctl).OrderBy(Function(ctrl) ctrl.TabIndex)), Provider)
                Else
                    Select Case TypeName(ctl)
                        '=== CAMPOS TEXT BOX'S ===
                        Case "TextBox"
                            ' Trim makes error text made only of spaces count as no error.
                            If Trim(Provider.GetError(ctl)) = "" Then
                            Else
                                c = True
                            End If

                            '=== CAMPOS COMBO BOX'S ===
                        Case "ComboBox"
                            If Trim(Provider.GetError(ctl)) <> "" Then
                                c = True
                            End If
                    End Select
                End If
            Next

            ' If an exception is caught, Trata_Erros reports it and the function falls off the
            ' end, returning the default False.
            Return c

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Gathers the form's TextBox and ComboBox controls through Obter_Controles, sorted by
    ''' TabIndex, and asks Verifica_ErrorProvider_Interno whether either group carries an error. On
    ''' an exception TratarException handles it and the result is False.
    ''' </summary>
    Public Function Verifica_ErrorProvider(Formulario As System.Windows.Forms.Form, Provider As System.Windows.Forms.ErrorProvider) As Boolean

        Dim Resultado As Boolean = False

        'VERIFICA OS CAMPOS 'textBox'
        Dim textBoxes As List(Of Control) = New List(Of Control)(calviFen.Configuracoes.Configuracao.Obter_Controles(Of TextBox)(Formulario).OrderBy(Function(ctrl) ctrl.TabIndex))

        'VERIFICA AS CAIXAS Combo
        Dim comboBoxes As List(Of Control) = New List(Of Control)(calviFen.Configuracoes.Configuracao.Obter_Controles(Of ComboBox)(Formulario).OrderBy(Function(ctrl) ctrl.TabIndex))

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Alterações."

            ' OrElse stops after the text boxes when they already hold an error, so the combo
            ' boxes are scanned only when no text box does.
            If (Verifica_ErrorProvider_Interno(textBoxes, Provider)) OrElse (Verifica_ErrorProvider_Interno(comboBoxes, Provider)) Then
                Resultado = True
            End If

            ' Reached only on success; if an exception is thrown in between, the status bar keeps
            ' the "Aguarde..." text.
            frm_Principal.st_Status.Text = "Pronto."

            Return Resultado

        Catch ex As Exception
            TratarException(ex, MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Checks formulario against the shared frm_Principal.ErrorProvider. When any field is flagged,
    ''' the user is warned, Seta_Foco_Erro is called with the same provider and form, and True is
    ''' returned; otherwise False is returned with no message.
    ''' </summary>
    Public Function AnyErrorProvider(formulario As Form) As Boolean
        If Not Verifica_ErrorProvider(formulario, frm_Principal.ErrorProvider) Then
            Return False
        End If

        MsgBoxExclamation("Existem campos que ainda não foram validados. Favor Corrigir!")
        Seta_Foco_Erro(frm_Principal.ErrorProvider, formulario)
        Return True
    End Function

    '--Ultima Revisão e Atualização da Rotina-----------------------------------------------------------------------------------
    '--13.11.00--28/09/2013------------------------------------------------------------------------------------------------------
    '--Função Para Formatação Automática de Números de CPF e CGC----------------------------------------------------------------
    '-------- Bloco de desenvolvimento ----------------------------------------------------------------------------------------
    Public Function RetornaCpfCnpjFormatado(Formulario As Form, cpfCnpjSemFormatacao As String)
        ' Or, unlike OrElse, runs both validators, and IIf evaluates both branches, so
        ' Formata_CNPJ_CPF is called even for a value that is neither a valid CPF nor a valid
        ' CNPJ; its result is then discarded and the raw input returned. With no declared return
        ' type the function returns Object.
        Return IIf(CPF_Valido(cpfCnpjSemFormatacao) Or UtilitarioTexto.CnpjValido(cpfCnpjSemFormatacao), Formata_CNPJ_CPF(Formulario, cpfCnpjSemFormatacao), cpfCnpjSemFormatacao)
    End Function

    ''' <summary>
    ''' Validates an 11-character CPF by recomputing its two check digits from the first nine and
    ''' comparing them with the last two. Any other length after trimming is rejected.
    ''' </summary>
    Public Function CPF_Valido(ByVal CPF As String) As Boolean
        'VARIÁVEIS DE MEMÓRIA
        Dim s1 As String, s2 As String, d As String, x As Long, s3 As Long, y As Long, z As Long

        CPF = Trim(CPF)

        '--VERIFICA SE CPF POSSUI 11 CARACTERES
        If Len(CPF) = 11 Then
            '--OBTÉM OS PRIMEIROS 9 DÍGITOS
            s2 = Left(CPF, 9)
            '--OBTÉM OS DOIS ÚLTIMOS DÍGITOS
            s1 = Right(CPF, 2)
            ' Two passes: the first derives the tenth digit from nine digits, and the second
            ' appends it and derives the eleventh from ten.
            For y = 1 To 2 Step 1
                '--INICIALIZA CONSTANTES PARA CÁLCULO
                z = 2
                s3 = 0
                ' Weights start at 2 on the rightmost digit and rise leftward, so with nine digits
                ' the leftmost gets 10, and in the second pass the leftmost of ten gets 11. Val
                ' turns a non-digit character into 0.
                For x = Len(s2) To 1 Step -1
                    '--CÁLCULO DO DÍGITO NOS ÍNDICES 10 AO 1
                    s3 = s3 + Val(Mid(s2, x, 1)) * z
                    z = z + 1
                Next
                '--CÁLCULO DO DÍGITO NO ÍNDICE 0
                x = 11 - s3 Mod 11
                ' Mod binds tighter than subtraction, so x = 11 - (s3 Mod 11). A weighted sum of
                ' 162 leaves 8 and gives the digit 3, while remainders 0 and 1 give 11 and 10,
                ' which the IIf maps to 0. Str puts a leading space before positive numbers, hence
                ' the Trim.
                d = Left(Trim(Str(IIf(x >= 10, 0, x))), 1)
                '--ACERTA O PRÓXIMO DÍGITO
                s2 = s2 & d
            Next
            '--CPF VÁLIDO RETORNA VERDADEIRO
            '--CPF INVÁLIDO RETORNA FALSO
            If Right(s2, 2) = s1 Then
                CPF_Valido = True
            Else
                CPF_Valido = False
            End If
        Else
            CPF_Valido = False
        End If

    End Function

    '========================================================================================================================================================================================
    Public Function Get_Serie_HD() As Boolean
        ' Reads the volume serial number of drive C: through WMI and looks it up in
        ' TBL_CONFIGURACOES_COMPUTADORES. Returns True only when a matching row exists; otherwise
        ' it shows the serial in the release message and returns False.
        Try

            Dim Serie_HD_Local As String = ""

            Dim wmi_Wquery As New ObjectQuery("SELECT * FROM Win32_LogicalDisk WHERE Name = 'C:'")
            Dim wmi_Search As New ManagementObjectSearcher(wmi_Wquery)

            For Each retprop As ManagementObject In wmi_Search.Get()
                ' If WMI returns several objects, the last one's serial is kept; if it returns
                ' none, Serie_HD_Local stays as initialised.
                Serie_HD_Local = retprop("VolumeSerialNumber").ToString
            Next

            Dim Cn As New ADODB.Recordset
            Dim Sql As String

            With Cn
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'VERIFICA SE A ESTAÇÃO DE TRABALHO ESTÁ LIBERADA
                Sql = "SELECT DS_SERIE_HD FROM DBO.TBL_CONFIGURACOES_COMPUTADORES" &
                      " WHERE (DS_SERIE_HD = '" & Replace(Serie_HD_Local, "'", "''") & "')"
                ' Replace doubles single quotes so the serial can sit inside the SQL string
                ' literal.
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Cn, Sql)
                Sql = String.Empty

                If .RecordCount = 0 Then
                    MsgBox("Sistema não Liberado para essa Estação de Trabalho." _
                           & vbCr & vbCr _
                           & "Solicite Liberação:" & vbCr _
                           & "Liberação Número" & vbCr & Serie_HD_Local _
                           , vbCritical, My.Application.Info.Title)
                    ' Returns False here after closing the recordset; an exception elsewhere also
                    ' yields False through the Catch, after Trata_Erros.
                    Get_Serie_HD = False
                    .Close()
                    Cn = Nothing
                    Exit Function
                End If

                .Close()

            End With

            Cn = Nothing

            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function
    '========================================================================================================================================================================================

    '---------------------------------------------------------------------------------------------------------------------------
    '---Ultima Revisão e Atualização da Rotina----------------------------------------------------------------------------------
    '---06.01.00--27/11/2010----------------------------------------------------------------------------------------------------
    '---Verifica se Conexão com a Internet está Ativa--------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------------------------
    Public Function Verifica_Conexao_Internet() As Boolean

        ' Tests connectivity by requesting a fixed web page. Any exception from GetResponse is
        ' treated as no connection, shown to the user and returned as False. That includes the
        ' WebException thrown for an HTTP error status. DoEvents lets the status bar repaint
        ' before the blocking request.
        frm_Principal.st_Status.Text = "Aguarde... Verificando Conectividade com a Internet."
        Call Application.DoEvents()

        '> Verifica Sistema está conectado a internet
        Dim TESTE_CONEXAO_INTERNET As String = "http://www.google.com.br"
        Dim requisicao As Net.WebRequest = Net.WebRequest.Create(New Uri(TESTE_CONEXAO_INTERNET))

        Try
            ' Only the arrival of a response matters; closing it releases the underlying
            ' connection.
            requisicao.GetResponse().Close()
            requisicao = Nothing
            Return True
        Catch
            MsgBox("Conexão com a Internet não está Ativa. Verifique suas configurações.", _
                   vbExclamation + vbDefaultButton1, My.Application.Info.Title)
            requisicao = Nothing
            Return False
        End Try

    End Function


    '-- Faz o tratamento de números para obter extenso do Valor--------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------------
    'Converte um valor em sua forma por extenso
    'number: valor a ser convertido
    '
    'Valor de retorno: Numero por extenso (String) Ex. Um Real e vinte e cinco centavos
    '

    Public Function NumeroToExtenso(number As Decimal) As String

        ' Splits number into whole reais and a two-digit cent count, then joins the words from
        ' getInteger and getDecimal with " Reais", " e " and "centavos". Any exception returns an
        ' empty string.
        Try

            Dim valor_decimal As Integer
            If number = 0 Then
                Return "Zero Reais"
            End If

            ' The fractional part times 100 is converted to Integer with banker's rounding, so
            ' 25.50 gives 50 cents, while digits beyond the second are rounded away; 0.125 gives
            ' 12.
            valor_decimal = (number - Int(number)) * 100

            number = Int(number)

            ' For 25.50 the last branch joins getInteger(25) "Vinte e Cinco", " Reais e ",
            ' getDecimal(50) "Cinquenta" and "centavos". An amount below 1, such as 0.30, takes
            ' the number = 0 branch and yields only the cent words.
            If valor_decimal > 0 Then
                If number = 1 Then
                    Return "Um Real" & " e " & getDecimal(valor_decimal) & "centavos"
                ElseIf number = 0 Then
                    Return getDecimal(valor_decimal) & "centavos"
                Else
                    Return getInteger(number) & " Reais" & " e " & getDecimal(valor_decimal) & "centavos"
                End If

            Else
                If number = 1 Then
                    Return "Um Real"
                ElseIf number = 1000 Then
                    ' Exactly 1000 with no cents is special-cased to "Hum Mil Reais". With cents,
                    ' 1000 goes through getInteger and becomes "Mil".
                    Return "Hum Mil" & " Reais"
                Else
                    Return getInteger(number) & " Reais"
                End If

            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Encrypts numero with Cryptografia.clsCrypto and turns each character of the result into its
    ''' decimal Asc code. The codes are concatenated into a digit string, zero-padded or cut to
    ''' tamanho characters. For tamanho 8, characters with codes 65 and 66 give "6566", padded to
    ''' "00006566"; a longer string keeps only its first tamanho characters.
    ''' </summary>
    Public Function ObterNumeroCriptografado(numero As String, Optional tamanho As Long = 8, Optional numeroNotaFiscal As String = "") As String
        Dim criptografar As Boolean = True
        Dim numeroCriptografado As String = New Cryptografia().clsCrypto(numero, criptografar)
        Dim codigos As New StringBuilder()
        Dim resultado As String
        Dim numerosInvalidos() As String

        For Each caractere As Char In numeroCriptografado.ToCharArray()
            codigos.Append(Asc(caractere).ToString())
        Next

        resultado = codigos.ToString().PadLeft(CInt(tamanho), "0"c).Substring(0, CInt(tamanho))

        ' Rejects eight-character runs of one repeated digit or of consecutive digits, plus
        ' numeroNotaFiscal. The fixed entries can only match when tamanho is 8.
        numerosInvalidos = {"00000000", "11111111", "22222222", "33333333", "44444444", "55555555", "66666666", "77777777", "88888888", "99999999",
                            "12345678", "23456789", "34567890", "45678901", "56789012", "67890123", "78901234", "89012345", "90123456", "01234567",
                            numeroNotaFiscal}

        ' Each rejected value is stepped up by one and re-padded, so "11111111" becomes
        ' "11111112". At "99999999" the sum 100000000 is cut to its first eight characters,
        ' "10000000", and the loop checks that again.
        While numerosInvalidos.Contains(resultado)
            resultado = (CLng(resultado) + 1).ToString().PadLeft(CInt(tamanho), "0"c).Substring(0, CInt(tamanho))
        End While

        Return resultado
    End Function


    ''' <summary>
    ''' Spells 1 to 99 as words followed by a space, for the cent part; 0 and values above 99 give
    ''' an empty string. For 45, arrTens(45 \ 10 - 2) is "Quarenta", followed by " e " and
    ''' getDecimal(5), "Cinco".
    ''' </summary>
    Private Function getDecimal(ByVal number As Byte) As String

        Try

            Select Case number
                Case 0
                    Return ""
                Case 1 To 19
                    Return {"Um", "Dois", "Três", "Quatro", "Cinco", "Seis", "Sete", "Oito", "Nove", "Dez", "Onze", _
                             "Doze", "Treze", "Quatorze", "Quinze", "Dezesseis", "Dezessete", "Dezoito", "Dezenove"}(number - 1) & " "
                Case 20 To 99
                    Dim arrTens() As String = {"Vinte", "Trinta", "Quarenta", "Cinquenta", "Sessenta", "Setenta", "Oitenta", "Noventa"}
                    If (number Mod 10) = 0 Then
                        Return arrTens((number \ 10) - 2) & " "
                    Else
                        Return arrTens((number \ 10) - 2) & " e " & getDecimal(CByte(number Mod 10)) & " "
                    End If

                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            Return ""
        End Try


    End Function


    ''' <summary>
    ''' Spells a whole amount recursively: each range emits its own word and hands the remainder
    ''' back to getInteger. Int first drops any fraction, and negatives get a leading "-".
    ''' </summary>
    Private Function getInteger(ByVal number As Decimal) As String

        Try
            number = Int(number)
            Select Case number
                Case Is < 0
                    Return "-" & getInteger(-number)
                Case 0
                    Return ""
                Case 1 To 19
                    Return {"Um", "Dois", "Três", "Quatro", "Cinco", "Seis", "Sete", "Oito", "Nove", "Dez", "Onze", _
                             "Doze", "Treze", "Quatorze", "Quinze", "Dezesseis", "Dezessete", "Dezoito", "Dezenove"}(number - 1) & " "
                Case 20 To 99
                    Dim arrTens() As String = {"Vinte", "Trinta", "Quarenta", "Cinquenta", "Sessenta", "Setenta", "Oitenta", "Noventa"}
                    If (number Mod 10) = 0 Then
                        Return arrTens((number \ 10) - 2) & " "
                    Else
                        Return arrTens((number \ 10) - 2) & " e " & getInteger(number Mod 10)
                    End If

                Case 100
                    Return "Cem "
                Case 101 To 999
                    Dim arrHundreds() As String = {"Cento", "Duzentos", "Trezentos", "Quatrocentos", "Quinhentos", "Seiscentos", "Setecentos", "Oitocentos", "Novecentos"}
                    If (number Mod 100) = 0 Then
                        Return arrHundreds((number \ 100) - 1) & " "
                    Else
                        ' For 234 this gives arrHundreds(1) "Duzentos", then " e ", then
                        ' getInteger(34), "Trinta e Quatro".
                        Return arrHundreds((number \ 100) - 1) & " e " & getInteger(number Mod 100)
                    End If
                ' Remainders up to 100 are joined with " e " and larger ones with ", ". So 1234
                ' gives "Mil, " plus "Duzentos e Trinta e Quatro", while 1050 gives "Mil e
                ' Cinquenta".
                Case 1000 To 1999
                    Select Case number Mod 1000
                        Case 0
                            Return "Mil"
                        Case Is <= 100
                            Return "Mil e " & getInteger(number Mod 1000)
                        Case Else
                            Return "Mil, " & getInteger(number Mod 1000)
                    End Select
                Case 2000 To 999999
                    Select Case number Mod 1000
                        Case 0
                            ' Above 1999 the count of thousands is spelled recursively before
                            ' "Mil". For 2050 that is getInteger(2) "Dois ", then "Mil e ", then
                            ' getInteger(50) "Cinquenta".
                            Return getInteger(number \ 1000) & "Mil"
                        Case Is <= 100
                            Return getInteger(number \ 1000) & "Mil e " & getInteger(number Mod 1000)
                        Case Else
                            Return getInteger(number \ 1000) & "Mil, " & getInteger(number Mod 1000)
                    End Select
                Case 1000000 To 1999999
                    Select Case number Mod 1000000
                        Case 0
                            Return "Um Milhão"
                        Case Is <= 100
                            Return getInteger(number \ 1000000) & "Milhão e " & getInteger(number Mod 1000000)
                        Case Else
                            Return getInteger(number \ 1000000) & "Milhão, " & getInteger(number Mod 1000000)
                    End Select
                ' Millions and billions repeat the same pattern with the divisor 1000000 or
                ' 1000000000 and the singular or plural word. The final Case Else covers every
                ' value from 2000000000 up.
                Case 2000000 To 999999999
                    Select Case number Mod 1000000
                        Case 0
                            Return getInteger(number \ 1000000) & " Milhões"
                        Case Is <= 100
                            Return getInteger(number \ 1000000) & "Milhões e " & getInteger(number Mod 1000000)
                        Case Else
                            Return getInteger(number \ 1000000) & "Milhões, " & getInteger(number Mod 1000000)
                    End Select
                Case 1000000000 To 1999999999
                    Select Case number Mod 1000000000
                        Case 0
                            Return "Um Bilhão"
                        Case Is <= 100
                            Return getInteger(number \ 1000000000) & "Bilhão e " & getInteger(number Mod 1000000000)
                        Case Else
                            Return getInteger(number \ 1000000000) & "Bilhão, " & getInteger(number Mod 1000000000)
                    End Select

                Case Else
                    Select Case number Mod 1000000000
                        Case 0
                            Return getInteger(number \ 1000000000) & " Bilhões"
                        Case Is <= 100
                            Return getInteger(number \ 1000000000) & "Bilhões e " & getInteger(number Mod 1000000000)
                        Case Else
                            Return getInteger(number \ 1000000000) & "Bilhões, " & getInteger(number Mod 1000000000)
                    End Select
            End Select

        Catch ex As Exception
            Return ""
        End Try

    End Function


    '--Ultima Revisão e Atualização da Rotina-----------------------------------------------------------------------------------
    '--13.11.00--28/09/2013------------------------------------------------------------------------------------------------------
    '--Função Para a Obrigação de Informar Número de Parcelas ou Não---------------------------------------------------------------
    '-------- Bloco de desenvolvimento ----------------------------------------------------------------------------------------
    Public Function Verifica_Parcelas(Cd_Forma_Pagamento As Long) As Boolean

        ' Returns the X_VERIFICA_PARCELAS flag of the given payment form, True only when it holds
        ' True. With no matching row, reading Fields on the empty recordset throws. The Catch then
        ' reports the error through Trata_Erros and the function returns False.
        Try

            Dim Resultado As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Call Application.DoEvents()

            Dim Cn As New ADODB.Recordset
            Dim Sql As String
            With Cn

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'VERIFICA SE A FORMA DE PAGAMENTO EXIGE PARCELAS
                Sql = "SELECT X_VERIFICA_PARCELAS" &
                      " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                      " WHERE CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento

                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Cn, Sql)
                Sql = String.Empty

                If .Fields("X_VERIFICA_PARCELAS").Value = True Then
                    Resultado = True
                Else
                    Resultado = False
                End If

                .Close()

            End With

            Cn = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Return Resultado

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try


    End Function

End Module
