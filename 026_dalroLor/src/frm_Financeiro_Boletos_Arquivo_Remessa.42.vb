' Builds a fixed-width remittance text file of 400-column lines for one collection convênio and
' saves it where the user chooses. After the save dialog, it loads the convênio row into Rsk and
' the current user's staged titles into Rsb, then prepares a header line. It then walks Rsb,
' building one detail line per title in Reg_Detalhe while Sequencia counts lines. The header's
' line count can only be filled once the loop ends, so the header is written after all details are
' built but placed before them in the file. A successful write is followed by incrementing the
' convênio's NR_REMESSA and calling Atualiza_Titulos_Gerados.
Imports ADODB
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports nMivorio.Tools.MetodosExtensao

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa

    ''' <summary>
    ''' No Return statement is reached, so the function yields Nothing. Callers see the outcome only
    ''' through the file, the message boxes, the status bar text and the database update.
    ''' </summary>
    Private Function GeraArquivoBRB()

        Dim sValor_Documento As String
        Dim sData_Vencimento As String

        Dim sValor_Multa As String
        Dim sCD_Juros As String
        Dim sMensagem As String

        Dim iDias_Desconto As Integer
        Dim dValor_Desconto As Decimal
        Dim dtVencimento As Date
        Dim sCodigo_Desconto As String

        ' Collects every detail line so they can be written after the header, whose count is known
        ' only at the end.
        Dim Reg_Detalhe As New StringBuilder()
        ' Header line buffer. It starts 39 columns wide, the last position the header fills (the
        ' count at 34-39), and is widened to 400 once the fixed fields are in.
        Dim str = New String(" "c, 39)
        ' Detail line buffer. It is reset to 400 spaces for each title, so no field carries over
        ' from the previous one.
        Dim str1 = New String(" "c, 400)
        Dim Rsk As New ADODB.Recordset
        Dim Rsb As New ADODB.Recordset
        Dim sSql As New StringBuilder()
        Dim sSqlRemessa As New StringBuilder()
        Dim dialog As New SaveFileDialog()
        ' Starts at 1 to count the header line itself. Each detail adds one, so three titles end
        ' with 4.
        Dim Sequencia As Integer = 1
        ' The text box value is converted implicitly to Long here, before the Try block.
        ' Non-numeric text therefore raises an InvalidCastException that the handler below does
        ' not catch.
        Dim iCodigo_Convenio As Long = txt_Convenio.Text
        Dim bBancoEmiteBoleto As Boolean = CBool(IIf(Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_BANCO_EMITE_BOLETO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", $"(CD_CONVENIO = {iCodigo_Convenio})", "", "") = "True", True, False))
        Dim bPostarTitulo As Boolean = CBool(IIf(Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_POSTAR_TITULO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", $"(CD_CONVENIO = {iCodigo_Convenio})", "", "") = "True", True, False))


        ' **************************************************************************
        '   Gera tipo de Arquivo .TXT (Texto)
        ' **************************************************************************
        If Not Directory.Exists($"{My.Application.Info.DirectoryPath}\Remessas") Then Directory.CreateDirectory($"{My.Application.Info.DirectoryPath}\Remessas")

        dialog.Title = "Arquivo Texto"
        dialog.FileName = "remessa.txt"
        dialog.Filter = "Texto (*.txt) |*.txt"

        ' The save folder comes from DS_CAMINHO_REMESSA of the convênio identified by Cd_Convenio,
        ' not from the text box value used for the record queries.
        Dim caminhoRemessa = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", $"CD_CONVENIO = {Cd_Convenio}", "", "")
        ' A non-blank configured path is created if missing and offered as the starting folder. A
        ' blank one falls back to the Remessas folder under the application directory, created
        ' just above.
        If Not String.IsNullOrWhiteSpace(caminhoRemessa.Trim()) Then
            ' Validações já verifico se é nulo
            If Not Directory.Exists(caminhoRemessa) Then Directory.CreateDirectory(caminhoRemessa)
            dialog.InitialDirectory = caminhoRemessa
        Else
            dialog.InitialDirectory = $"{My.Application.Info.DirectoryPath}\Remessas"
        End If

        ' Cancelling the dialog skips everything, including the remittance counter update.
        If dialog.ShowDialog() = DialogResult.OK Then
            ' The chosen path must be non-blank; otherwise nothing is opened or written.
            If String.IsNullOrWhiteSpace(dialog.FileName.Trim()) Then
                Exit Function
            End If
            ' Opening with append False truncates any existing file at once. Lines are only
            ' written after the loop, so a failure while building records leaves an empty file.
            ' ASCII encoding turns any non-ASCII character, such as an accented letter in a name
            ' or address, into a question mark.
            With New StreamWriter(dialog.FileName, False, Encoding.ASCII)
                Try

                    ' DoEvents lets the status bar repaint before the blocking database work.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()

                    ' **********************************************
                    ' *** Pesquisa Convênio de Cobrança.         ***
                    ' **********************************************
                    Rsk.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' checks below rely on. With a server-side forward-only cursor, ADO reports
                    ' -1.
                    Rsk.CursorLocation = CursorLocationEnum.adUseClient
                    sSql.Append($"SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {iCodigo_Convenio} ")
                    ' Rsk holds the convênio's settings: agency, account, wallet, instructions and
                    ' protest days. No MoveNext is ever called on it, so every detail line reads
                    ' the values of its first row.
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rsk, sSql.ToString())


                    sSql.Clear()

                    ' With no convênio row only a warning is shown, but execution continues past
                    ' this If. The header count, the file write, the counter update and
                    ' Atualiza_Titulos_Gerados all still run, and the file gets the 39-column
                    ' header holding only the count 000001.
                    If Rsk.RecordCount = 0 Then

                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else

                        ' **************************************************************************************************************
                        ' **************************************************************************************************************
                        '
                        '   LAYOUT EMPRESA EM 400 POSICOES
                        '   REGISTRO HEADER (TIPO 0)
                        '
                        ' **************************************************************************************************************
                        ' **************************************************************************************************************

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()

                        ' **********************************************
                        ' *** Grava Cabecalho do Arquivo.            ***
                        ' **********************************************
                        str = PreencherValorNaLinha(str, 1, 3, "DCB")
                        ' Header fields are placed by start and end column. Constants fill columns
                        ' 1-9, the agency 10-12, the account plus check digit 13-19, the server
                        ' date 20-27 and the server time 28-33. Columns 34-39 are left for the
                        ' line count added after the loop.
                        str = PreencherValorNaLinha(str, 4, 6, "001")
                        str = PreencherValorNaLinha(str, 7, 9, "075")
                        str = PreencherValorNaLinha(str, 10, 12, Rsk("NR_AGENCIA").Value, "0", False)
                        str = PreencherValorNaLinha(str, 13, 19, $"{Rsk("NR_CONTACORRENTE").Value}{Rsk("NR_CONTACORRENTE_DV").Value}", "0", False)
                        ' Date and time come from the database server clock through two separate
                        ' calls, so both fields reflect the server rather than the workstation.
                        str = PreencherValorNaLinha(str, 20, 27, Format(Funcoes.Busca_DataHora_Servidor(0), "yyyyMMdd"))
                        str = PreencherValorNaLinha(str, 28, 33, Format(Funcoes.Busca_DataHora_Servidor(0), "HHmmss"))
                        ' Pads the header to 400 columns to match the detail lines. The count
                        ' written later into 34-39 stays inside this width.
                        str = str & Space(400 - Len(str))

                        Rsb.ActiveConnection = ConexaoBd.CnBanco
                        Rsb.CursorLocation = CursorLocationEnum.adUseClient
                        ' Only rows staged under the current user's code are exported from the
                        ' shared temporary table.
                        sSqlRemessa.Append($"SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {Codigo_Usuario} ")
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rsb, sSqlRemessa.ToString())

                        'Preciso permitir gerar o boleto com CPF
                        Dim sEmpresaCPF = sSqlRemessa.ToString()
                        Dim Cpf_Cnpj As String = Replace(Rsb("NR_CPFCNPJ_EMPRESA").Value.ToString().Replace("/", "").Replace("-", ""), ".", "")

                        If Rsb.RecordCount > 0 Then

                            Do While Not Rsb.EOF

                                '*************************************************************************************************************
                                '
                                '   LAYOUT EMPRESA EM 400 POSICOES
                                '   REGISTRO DETALHE (TIPO 1)
                                '
                                '*************************************************************************************************************

                                str1 = New String(" "c, 400)

                                ' Document number and installment form the 13-character value for
                                ' columns 123-135. For example, document 4521 with installment 3
                                ' gives 0000000452103.
                                Dim sNumero_Documento As String = Format(CDbl(Rsb("NR_DOCUMENTO").Value), "00000000000") & Format(CDbl(Rsb("NR_PARCELA").Value), "00") ' Numero do Documento + Parcela
                                sData_Vencimento = Format(CDate(Rsb("DT_VENCIMENTO").Value), "ddMMyy")
                                Dim sCod_Moeda As String = String.Empty
                                ' Outstanding balance in cents, zero-padded to the 14 columns
                                ' 196-209: 1234.56 becomes 123456, then 00000000123456.
                                ' Convert.ToInt32 rounds the cent value, and amounts above Int32's
                                ' range overflow and fall to the Catch.
                                sValor_Documento = Format(Convert.ToInt32(CDec(Rsb("VL_SALDO").Value * (100))), "00000000000000")

                                ' Titles flagged for a write-off occurrence report the full
                                ' installment value instead of the balance. Here Int truncates
                                ' rather than rounds any fraction of a cent.
                                If Rsb("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                    sValor_Documento = Format(Int(Rsb("VL_PARCELA").Value * (100)), "00000000000000")
                                End If

                                Dim dbl_Taxa_Multa As Decimal = Nothing
                                ' A fine percentage set on the entity wins when it is positive;
                                ' otherwise the default boleto percentage applies. The same
                                ' entity-first rule is used below for interest, protest days,
                                ' discount days and discount percent.
                                If CDbl(Rsb("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    dbl_Taxa_Multa = CDbl(Rsb("PR_MULTA_BOLETO_ENTIDADE").Value)
                                Else
                                    dbl_Taxa_Multa = CDbl(Rsb("PR_MULTA_BOLETO").Value)
                                End If

                                ' Percent times 100 in four digits: 2 becomes 0200 and 2.5 becomes
                                ' 0250. It reaches the file only when an instruction 03 to 06
                                ' copies it, padded to five, into the fine field.
                                Dim sCod_Multa As String = Format(Convert.ToDouble(dbl_Taxa_Multa) * (100), "0000")

                                Dim dblTaxaJuros As String = String.Empty
                                If CDbl(Rsb("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    dblTaxaJuros = Rsb("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    dblTaxaJuros = Rsb("PR_JUROS_BOLETO").Value
                                End If

                                ' The interest amount is balance times rate, converted to text.
                                ' Both separators are then stripped so only the digits remain: a
                                ' product of 24.69 becomes 2469, and a whole product such as 20
                                ' stays 20. The result is left-padded to 14 when placed in columns
                                ' 224-237.
                                Dim sVlr_Juros As String = Rsb("VL_SALDO").Value * CDbl(dblTaxaJuros)
                                sVlr_Juros = sVlr_Juros.Replace(",", "").Replace(".", "")

                                ' The interest code is 50 whenever a positive rate applies and 00
                                ' otherwise. The string rate is compared with zero numerically
                                ' through VB's implicit conversion.
                                Dim sCod_Juros = "00"
                                If dblTaxaJuros > 0 Then sCod_Juros = "50"


                                Dim sPrazo_Protesto As String = String.Empty
                                ' Protest days prefer the entity value, else the convênio's
                                ' NR_DIAS_PROTESTO.
                                If CDbl(Rsb("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    sPrazo_Protesto = Rsb("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    sPrazo_Protesto = Rsk("NR_DIAS_PROTESTO").Value
                                End If
                                iDias_Desconto = 0
                                ' Discount days take the entity value first, then the boleto
                                ' default, else zero.
                                If CDbl(Rsb("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value) > 0 Then
                                    iDias_Desconto = Rsb("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value
                                ElseIf CDbl(Rsb("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    iDias_Desconto = Rsb("NR_DIAS_DESCONTO_BOLETO").Value
                                ElseIf CDbl(Rsb("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    iDias_Desconto = Rsb("NR_DIAS_DESCONTO_BOLETO").Value
                                Else
                                    iDias_Desconto = 0
                                End If

                                Dim sQtd_Dias_Desconto As String = Space(6)

                                ' The discount deadline is the due date minus the discount days,
                                ' formatted as ddMMyyyy. A title due on the 15th with 5 days gives
                                ' the 10th of the same month. With no discount days the value
                                ' stays six spaces.
                                If iDias_Desconto > 0 Then
                                    dtVencimento = CDate(Rsb("DT_VENCIMENTO").Value)
                                    sQtd_Dias_Desconto = Format(dtVencimento.AddDays(iDias_Desconto * -1), "ddMMyyyy")
                                End If

                                Dim sDt_Limite_Desconto As String = sQtd_Dias_Desconto
                                Dim sValor_Liquido As String = String.Empty
                                dValor_Desconto = 0
                                ' sDt_Limite_Desconto is either six spaces or an eight-digit date,
                                ' never empty. This block therefore runs for every title, picking
                                ' a percent from the entity, the boleto default or the convênio,
                                ' in that order.
                                If Not String.IsNullOrEmpty(sDt_Limite_Desconto) Then
                                    If CDbl(Rsb("PR_DESC_BOLETO_ENTIDADE").Value) > 0 Then
                                        dValor_Desconto = CDbl(Rsb("PR_DESC_BOLETO_ENTIDADE").Value)
                                    ElseIf CDbl(Rsb("PR_DESC_BOLETO").Value) > 0 Then
                                        dValor_Desconto = CDbl(Rsb("PR_DESC_BOLETO").Value)
                                    ElseIf CDbl(Rsk("PR_DESC_BOLETO").Value) > 0 Then
                                        dValor_Desconto = CDbl(Rsk("PR_DESC_BOLETO").Value)
                                    Else
                                        dValor_Desconto = 0
                                    End If
                                    sCodigo_Desconto = Format(Convert.ToDouble(dValor_Desconto) * (100), "0000")
                                    ' Discount amount in cents, 14 digits: a balance of 1000 with
                                    ' 5 percent gives 50, then 5000, then 00000000005000. A zero
                                    ' percent yields fourteen zeros.
                                    sValor_Liquido = Format(Convert.ToDouble(CDec(CDbl(Rsb("VL_SALDO").Value) * Convert.ToDouble(dValor_Desconto / 100))) * (100), "00000000000000")
                                End If

                                ' Titles without discount days get 00000000 in columns 254-261
                                ' instead of blanks.
                                If Trim(sDt_Limite_Desconto) = String.Empty Then sDt_Limite_Desconto = "00000000"


                                'Cod. Juros de Mora p/ Dia
                                sCD_Juros = "00"
                                ' Code 52 goes to columns 252-253 only when the computed discount
                                ' amount is positive; otherwise it stays 00.
                                If Funcoes.ToDouble(sValor_Liquido, 0) > 0 Then
                                    sCD_Juros = "52"
                                End If

                                Dim sCD_Protesto As String = String.Empty

                                If Len(Rsk("DS_INSTRUCOES").Value) > 32 Then
                                    sMensagem = Mid(CStr(Rsk("DS_INSTRUCOES").Value), 1, 32)
                                Else
                                    sMensagem = Rsk("DS_INSTRUCOES").Value & Space(32 - Len(Rsk("DS_INSTRUCOES").Value))
                                End If


                                Dim sEspecie_titulo As String = String.Empty
                                If Not IsDBNull(Rsk("CD_CARTEIRA_ESPECIAL").Value) Then
                                    sEspecie_titulo = Rsk("CD_CARTEIRA_ESPECIAL").Value
                                Else
                                    sEspecie_titulo = Rsk("NR_CARTEIRA").Value
                                End If

                                Dim cNR_Tipo_Documento = String.Empty

                                If IsDBNull(Rsk("NR_TIPO_DOCUMENTO").Value) Then
                                    cNR_Tipo_Documento = Space(2)
                                Else

                                    Select Case Rsk("NR_TIPO_DOCUMENTO").Value
                                        Case 1

                                        Case 2

                                        Case 3

                                    End Select
                                End If

                                ' Identifica Primeira Instrução de Cobrança
                                Dim sPrimeira_Instrucao As String = String.Empty
                                Dim sDias_Prot As String = String.Empty
                                Dim sCodigo_Multa As String = String.Empty

                                ' Identifica Segunda Instrução de Cobrança
                                Dim sSegunda_Instrucao As String = String.Empty
                                Dim sDias_Prot1 As String = String.Empty


                                If Rsk("NR_CARTEIRA").Value.ToString() Then

                                    ' A numeric first instruction is normalised to two digits. A
                                    ' non-numeric one becomes 00 and leaves the days and fine
                                    ' fields at their defaults.
                                    If IsNumeric(Rsk("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                        sPrimeira_Instrucao = Format(CDbl(Rsk("CD_PRIMEIRA_INSTRUCAO").Value), "00")
                                        ' These branches compare the raw field value, not the
                                        ' normalised code. Instruction 09 takes the convênio's
                                        ' NR_DIAS_PROTESTO. Instructions 03 to 06 take
                                        ' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO and also set the
                                        ' fine field. Instruction 94 takes NR_DIAS_NAO_RECEBER.
                                        If Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "09" Then
                                            sDias_Prot = Rsk("NR_DIAS_PROTESTO").Value
                                        ElseIf Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "03" OrElse Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "04" OrElse Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "05" OrElse Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "06" Then
                                            ' This lookup is keyed by iCodigo_Convenio, the text
                                            ' box value, like the record queries.
                                            sDias_Prot = retornarValorConsulta(Of String)($"SELECT NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {iCodigo_Convenio}", "00", False)
                                            sCodigo_Multa = sCod_Multa.PadLeft(5, "0")
                                        ElseIf Rsk("CD_PRIMEIRA_INSTRUCAO").Value = "94" Then
                                            sDias_Prot = retornarValorConsulta(Of String)($"SELECT NR_DIAS_NAO_RECEBER FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {iCodigo_Convenio}", "00", False)
                                        End If
                                    Else
                                        sPrimeira_Instrucao = "00"
                                    End If

                                End If


                                ' Without an instruction 03 to 06 in either slot, the fine field
                                ' is five zeros.
                                If sCodigo_Multa.Length = 0 Then
                                    sCodigo_Multa = "00000"
                                End If

                                ' Days are forced to two characters: empty becomes 00 and 7
                                ' becomes 07. Values of three or more digits are left as they are.
                                If sDias_Prot.Length = 0 Then
                                    sDias_Prot = "00"
                                ElseIf sDias_Prot.Length = 1 Then
                                    sDias_Prot = $"0{sDias_Prot}"
                                End If


                                ' ****************************************************************************************************
                                ' Identifica Segunda Instrução de Cobrança.
                                ' ****************************************************************************************************

                                If Rsk("NR_CARTEIRA").Value.ToString() Then
                                    ' The second instruction follows the same rules as the first
                                    ' but writes its days to sDias_Prot1. An instruction 03 to 06
                                    ' here sets the same fine field with the same value.
                                    If IsNumeric(Rsk("CD_SEGUNDA_INSTRUCAO").Value) Then
                                        sSegunda_Instrucao = Format(CDbl(Rsk("CD_SEGUNDA_INSTRUCAO").Value), "00")
                                        If Rsk("CD_SEGUNDA_INSTRUCAO").Value = "09" Then
                                            sDias_Prot1 = Rsk("NR_DIAS_PROTESTO").Value
                                        ElseIf Rsk("CD_SEGUNDA_INSTRUCAO").Value = "03" OrElse Rsk("CD_SEGUNDA_INSTRUCAO").Value = "04" OrElse Rsk("CD_SEGUNDA_INSTRUCAO").Value = "05" OrElse Rsk("CD_SEGUNDA_INSTRUCAO").Value = "06" Then
                                            sDias_Prot1 = retornarValorConsulta(Of String)($"SELECT NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {iCodigo_Convenio}", "00", False)
                                            sCodigo_Multa = sCod_Multa.PadLeft(5, "0")
                                        ElseIf Rsk("CD_SEGUNDA_INSTRUCAO").Value = "94" Then
                                            sDias_Prot1 = retornarValorConsulta(Of String)($"SELECT NR_DIAS_NAO_RECEBER FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {iCodigo_Convenio}", "00", False)
                                        End If
                                    Else
                                        sSegunda_Instrucao = "00"
                                    End If
                                End If

                                ' Same two-character padding as the first instruction's days, for
                                ' columns 282-283.
                                If sDias_Prot1.Length = 0 Then
                                    sDias_Prot1 = "00"
                                ElseIf sDias_Prot1.Length = 1 Then
                                    sDias_Prot1 = $"0{sDias_Prot1}"
                                End If


                                ' ****************************************************************************************************
                                ' Sacado ou Pagador
                                ' ****************************************************************************************************
                                Dim NM_Pagador As String = ""
                                ' The payer name is cut or space-padded to exactly 35 characters
                                ' for columns 27-61.
                                If Len(Rsb("DS_ENTIDADE").Value) > 35 Then
                                    NM_Pagador = Mid(CStr(Rsb("DS_ENTIDADE").Value), 1, 35)
                                Else
                                    NM_Pagador = Rsb("DS_ENTIDADE").Value & Space(35 - Len(Rsb("DS_ENTIDADE").Value))
                                End If

                                'Nome do Sacador
                                Dim NM_Sacador As String = String.Empty
                                ' The branch name is cut or padded to 40 characters and goes into
                                ' columns 289-328.
                                If Len(Rsk("DS_FILIAL").Value) > 40 Then
                                    NM_Sacador = Mid(CStr(Rsk("DS_FILIAL").Value), 1, 40)
                                Else
                                    NM_Sacador = Rsk("DS_FILIAL").Value & Space(40 - Len(Rsk("DS_FILIAL").Value))
                                End If

                                'Endereço Pagador ou Sacado
                                Dim DS_Endereco As String = String.Empty
                                Dim Bairro_Endereco As String = String.Empty
                                ' When a billing street exists, the whole address comes from the
                                ' billing fields; otherwise it comes from the main address.
                                ' Non-null parts are joined with single spaces, and the district
                                ' is appended to the street line as well as kept separately.
                                If Not IsDBNull(Rsb("DS_ENDERECO_COBRANCA").Value) Then

                                    If Not IsDBNull(Rsb("DS_ENDERECO_COBRANCA").Value) Then
                                        DS_Endereco = Rsb("DS_ENDERECO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rsb("NR_NUMERO_COBRANCA").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("NR_NUMERO_COBRANCA").Value}"

                                    If Not IsDBNull(Rsb("DS_LETRA_COBRANCA").Value) Then _
                                         DS_Endereco = $"{DS_Endereco} {Rsb("DS_LETRA_COBRANCA").Value}"

                                    If Not IsDBNull(Rsb("DS_COMPLEMENTO_COBRANCA").Value) Then _
                                         DS_Endereco = $"{DS_Endereco} {Rsb("DS_COMPLEMENTO_COBRANCA").Value}"

                                    If Not IsDBNull(Rsb("DS_BAIRRO_COBRANCA").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("DS_BAIRRO_COBRANCA").Value}"

                                    If Not IsDBNull(Rsb("DS_BAIRRO_COBRANCA").Value) Then _
                                        Bairro_Endereco = Rsb("DS_BAIRRO_COBRANCA").Value

                                Else

                                    If Not IsDBNull(Rsb("DS_ENDERECO").Value) Then
                                        DS_Endereco = Rsb("DS_ENDERECO").Value
                                    End If
                                    If Not IsDBNull(Rsb("NR_NUMERO").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("NR_NUMERO").Value}"

                                    If Not IsDBNull(Rsb("DS_LETRA").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("DS_LETRA").Value}"

                                    If Not IsDBNull(Rsb("DS_COMPLEMENTO").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("DS_COMPLEMENTO").Value}"

                                    If Not IsDBNull(Rsb("DS_BAIRRO").Value) Then _
                                        DS_Endereco = $"{DS_Endereco} {Rsb("DS_BAIRRO").Value}"

                                    If Not IsDBNull(Rsb("DS_BAIRRO").Value) Then _
                                        Bairro_Endereco = Rsb("DS_BAIRRO").Value.ToString()
                                End If

                                'Enderecco Pagador ou Sacado
                                If DS_Endereco.Length > 35 Then
                                    ' Over 35 characters, the text is trimmed and then cut to 35;
                                    ' otherwise it is padded with spaces to 35 for columns 62-96.
                                    DS_Endereco = Strings.Left(Trim(DS_Endereco), 35)
                                Else
                                    DS_Endereco = DS_Endereco & Space(35 - Len(DS_Endereco))
                                End If

                                'Enderecco Pagador ou Sacado
                                Dim NM_Cidade As String = String.Empty
                                Dim NM_UF As String = String.Empty
                                Dim Nr_CEP As String = String.Empty
                                ' Billing city, state and CEP are used only when both the billing
                                ' city and the billing CEP are present; otherwise all three come
                                ' from the main address. The CEP loses dashes and dots, the city
                                ' is cut to 15, and the state is its first two characters.
                                ' Substring throws for a shorter state value.
                                If Not IsDBNull(Rsb("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rsb("NR_CEP_COBRANCA").Value) Then 'DO SACADO
                                    Nr_CEP = Replace(Replace(Trim(Rsb("NR_CEP_COBRANCA").Value), "-", ""), ".", "") 'DO SACADO
                                    NM_Cidade = Strings.Left(Trim(Rsb("DS_CIDADE_COBRANCA").Value), 15) 'DO SACADO
                                    NM_UF = Rsb("DS_UF_COBRANCA").Value.ToString().Substring(0, 2) 'DO SACADO
                                Else
                                    Nr_CEP = Replace(Replace(Trim(Rsb("NR_CEP").Value), "-", ""), ".", "") 'DO SACADO
                                    NM_Cidade = Strings.Left(Trim(Rsb("DS_CIDADE").Value), 15) 'DO SACADO
                                    NM_UF = Rsb("DS_UF").Value.ToString().Substring(0, 2) 'DO SACADO
                                End If
                                ' Pads the city to the 15 columns of 97-111.
                                NM_Cidade += Space(15 - Len(NM_Cidade)) 'DO SACADO

                                'Endereço Sacador
                                Dim DS_Sacador As String
                                If Len(DS_Endereco) > 40 Then
                                    DS_Sacador = Mid(DS_Endereco, 1, 40)
                                Else
                                    DS_Sacador = DS_Endereco & Space(40 - Len(DS_Endereco))
                                End If

                                ' Mensagem Segunda Linha de Mensagem 
                                Dim sMensagem2 As String = String.Empty


                                ' Carteira 
                                Dim cTipo_Carteira = Rsk("NR_CARTEIRA").Value.ToString()
                                If cTipo_Carteira = "N" OrElse cTipo_Carteira = "R" OrElse cTipo_Carteira = "S" OrElse cTipo_Carteira = "X" Then
                                    sValor_Multa = Space(2)
                                Else
                                    sValor_Multa = Format(CDbl(sPrazo_Protesto), "00")
                                End If

                                ' The customer CPF/CNPJ is reduced to digits. A 14-digit value is
                                ' typed 2 and anything else 1, written at column 122.
                                Dim sCod_Inscricao As String = Rsb("NR_CPFCNPJ_CLIENTE").Value.ToString().Replace("/", "").Replace("-", "").Replace(".", "")
                                Dim sTipo_Inscricao As String = "1"
                                If Len(sCod_Inscricao) = 14 Then sTipo_Inscricao = "2"

                                ' Código de Ocorrência no Arquivo Remessa

                                Dim sCD_Movimento As String = Rsk("NR_TIPO_DOCUMENTO").Value.ToString()
                                Dim sCod_Ocorrencia As String
                                ' NR_TIPO_DOCUMENTO maps to the occurrence code for columns
                                ' 145-146: 1 to 21, 2 to 22, 3 to 25, 4 to 31 and 5 to 39. Any
                                ' other value leaves sCod_Ocorrencia as Nothing when it is placed.
                                Select Case sCD_Movimento

                                    Case "1"
                                        sCod_Ocorrencia = "21"
                                    Case "2"
                                        sCod_Ocorrencia = "22"
                                    Case "3"
                                        sCod_Ocorrencia = "25"
                                    Case "4"
                                        sCod_Ocorrencia = "31"
                                    Case "5"
                                        sCod_Ocorrencia = "39"
                                End Select

                                Dim sCod_Endereco As String = String.Empty
                                ' Holds only spaces, as many as 30 minus the length of DS_PRACA;
                                ' the praça text itself is not included.
                                sCod_Endereco = sCod_Endereco & Space(30 - Len(Rsb("DS_PRACA").Value.ToString()))

                                Dim sCodigo_Uso_EMP As String = String.Empty


                                ' ********************************************************************************************************
                                ' * OBJETIVO: Montagem da linha com o Nosso Número da Febraban e outras informações para a próxima  
                                '   etapa.
                                ' ********************************************************************************************************

                                Dim conexaoArquivo As jalneMex.Conexao = conexaoBoleto()
                                Dim Boleto As New jalneMex.Boleto(conexaoArquivo)
                                ' The key the boleto library returns for this convênio and nosso
                                ' número is stripped of dashes and spaces. The two characters at
                                ' zero-based positions 23 and 24 are then taken. A key shorter
                                ' than 25 characters makes Substring throw, which ends the run in
                                ' the Catch.
                                Dim chaveBRBFebraban As String = CStr(Boleto.ChaveBRB(Cd_Convenio, CStr(Rsb("NR_NOSSO_NUMERO").Value))).Trim().Replace("-", "").Replace(" ", "").Substring(23, 2)
                                ' The collection modality defaults to 1 when the convênio column
                                ' is null.
                                Dim modalidade As Int32 = retornarValorConsulta(Of Int32)($"SELECT ISNULL(NR_MODALIDADE_COBRANCA,1) FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {Cd_Convenio}", 0, False)

                                ' The company-use field combines the modality digit, a six-digit
                                ' nosso número, the constant 070, the two key characters and a
                                ' trailing space. For example, modality 1, nosso número 4521 and
                                ' key characters 37 give 1004521070, then 37, then a space.
                                sCodigo_Uso_EMP = Format(modalidade, "0") & Format(Rsb("NR_NOSSO_NUMERO").Value, "000000") & "070" & chaveBRBFebraban & " "

                                ' Account and check digit concatenated, then left-padded to 7 for
                                ' columns 6-12.
                                Dim conta As String = $"{Rsk("NR_CONTACORRENTE").Value}{Rsk("NR_CONTACORRENTE_DV").Value}"

                                ' 01 marks a detail record. The placements below run left to right
                                ' across positions 1 to 400 with no gaps or overlaps between
                                ' consecutive start and end columns.
                                str1 = PreencherValorNaLinha(str1, 1, 2, "01")
                                str1 = PreencherValorNaLinha(str1, 3, 5, Rsk("NR_AGENCIA").Value, "0", True)
                                str1 = PreencherValorNaLinha(str1, 6, 12, conta.PadLeft(7, "0"), "0", True)
                                ' The inscription is space-padded on the right to fill the 14
                                ' columns 13-26.
                                str1 = PreencherValorNaLinha(str1, 13, 26, sCod_Inscricao.PadRight(14, " "), False, True)

                                If Not IsDBNull(Rsk("NR_TIPO_DOCUMENTO").Value) Then
                                    Dim sNR_TIPO_DOCUMENTO As String = Rsk("NR_TIPO_DOCUMENTO").Value
                                End If
                                str1 = PreencherValorNaLinha(str1, 27, 61, NM_Pagador)
                                str1 = PreencherValorNaLinha(str1, 62, 96, DS_Endereco)
                                str1 = PreencherValorNaLinha(str1, 97, 111, NM_Cidade)
                                str1 = PreencherValorNaLinha(str1, 112, 113, NM_UF)
                                str1 = PreencherValorNaLinha(str1, 114, 121, Nr_CEP)
                                str1 = PreencherValorNaLinha(str1, 122, 122, sTipo_Inscricao)
                                str1 = PreencherValorNaLinha(str1, 123, 135, sNumero_Documento)
                                str1 = PreencherValorNaLinha(str1, 136, 136, CStr(modalidade))
                                str1 = PreencherValorNaLinha(str1, 137, 144, Format(Rsb("DT_EMISSAO").Value, "ddMMyyyy"))
                                str1 = PreencherValorNaLinha(str1, 145, 146, sCod_Ocorrencia)
                                str1 = PreencherValorNaLinha(str1, 147, 147, "0")
                                str1 = PreencherValorNaLinha(str1, 148, 148, "0")
                                ' Columns 147-153 carry fixed constants, and 154-157 repeat the
                                ' agency padded to four digits.
                                str1 = PreencherValorNaLinha(str1, 149, 150, "02")
                                str1 = PreencherValorNaLinha(str1, 151, 153, "070")
                                str1 = PreencherValorNaLinha(str1, 154, 157, Rsk("NR_AGENCIA").Value.ToString().PadLeft(4, "0"))
                                str1 = PreencherValorNaLinha(str1, 158, 187, sCod_Endereco)

                                str1 = PreencherValorNaLinha(str1, 188, 195, Format(Rsb("DT_VENCIMENTO").Value, "ddMMyyyy"))
                                str1 = PreencherValorNaLinha(str1, 196, 209, sValor_Documento)
                                str1 = PreencherValorNaLinha(str1, 210, 221, sCodigo_Uso_EMP, "0", False)
                                str1 = PreencherValorNaLinha(str1, 222, 223, sCod_Juros)
                                str1 = PreencherValorNaLinha(str1, 224, 237, sVlr_Juros.PadLeft(14, "0"))
                                ' Columns 238-251 are always fourteen zeros.
                                str1 = PreencherValorNaLinha(str1, 238, 251, "00000000000000")
                                str1 = PreencherValorNaLinha(str1, 252, 253, sCD_Juros)
                                str1 = PreencherValorNaLinha(str1, 254, 261, sDt_Limite_Desconto)
                                ' The discount amount always has a value here, because the
                                ' discount block runs for every title.
                                str1 = PreencherValorNaLinha(str1, 262, 275, sValor_Liquido)

                                str1 = PreencherValorNaLinha(str1, 276, 277, sPrimeira_Instrucao)
                                str1 = PreencherValorNaLinha(str1, 278, 279, sDias_Prot)
                                str1 = PreencherValorNaLinha(str1, 280, 281, sSegunda_Instrucao)
                                str1 = PreencherValorNaLinha(str1, 282, 283, sDias_Prot1)
                                str1 = PreencherValorNaLinha(str1, 284, 288, sCodigo_Multa)
                                str1 = PreencherValorNaLinha(str1, 289, 328, NM_Sacador)

                                ' Columns 329-400 are left blank.
                                str1 = PreencherValorNaLinha(str1, 329, 368, " ", " ", True)
                                str1 = PreencherValorNaLinha(str1, 369, 400, " ", " ", True)
                                ' AppendLine ends each detail with the platform newline, CR LF on
                                ' Windows, matching the vbCrLf written after the header.
                                Reg_Detalhe.AppendLine(str1)

                                ' Counts this detail toward the header total.
                                Sequencia += 1

                                Rsb.MoveNext()

                            Loop

                        End If

                    End If

                    ' Fills the header count now that the loop is done. The count covers the
                    ' header plus the details, so 3 titles give 000004.
                    str = PreencherValorNaLinha(str, 34, 39, Format(Sequencia, "000000"))
                    ' The header goes first, then all details in the order Rsb returned them.
                    .Write(str & vbCrLf)
                    .Write(Reg_Detalhe.ToString())
                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' Increments the convênio's remittance number only after the file content is
                    ' written, so any earlier exception skips it. This update is keyed by
                    ' Cd_Convenio.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Cd_Convenio)

                    ' Runs after the counter update inside the same Try. If it throws, the number
                    ' is already incremented but the success message is not shown.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", vbInformation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception
                    ' Failures are reported together with the method name. The Finally block still
                    ' closes the writer and the recordsets.
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
                Finally
                    ' Closing the writer flushes the buffered text to disk.
                    .Close()
                    ' A State of 1 means the recordset is open, so only open recordsets are closed
                    ' before the references are dropped.
                    If Rsb.State = 1 Then Rsb.Close()
                    Rsb = Nothing
                    If Rsk.State = 1 Then Rsk.Close()
                    Rsk = Nothing
                End Try

            End With

        End If

    End Function

End Class
