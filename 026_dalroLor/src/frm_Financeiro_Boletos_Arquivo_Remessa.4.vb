' Writes a fixed-width collection remittance file for bank code 399, using the convênio typed in
' txt_Convenio and the boletos staged for the logged-in user. Gera_Arquivo_HSBC picks the
' destination through a save dialog and reads the convênio row once. It then writes a header line,
' one detail line per staged row and a trailer, numbering the lines from 1 in their last six
' characters. Each detail line starts either as an instruction record (write-off or due-date
' change) or as a new-title entry, chosen by two flags on the staged row, and both kinds end with
' the same payer fields. The convênio's NR_REMESSA counter is bumped and Atualiza_Titulos_Gerados
' is called only after the file has been closed; any exception inside the Try closes the writer
' and is reported through Trata_Erros instead.
Option Compare Text

Imports BibliotecaFuncoes
Imports ADODB
Imports System.IO
Imports System.Text
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Gera Arquivo do HSBC"

    ''' <summary>
    ''' Gera Arquivo do HSBC
    ''' </summary>
    Private Sub Gera_Arquivo_HSBC()
        Dim rs_Boleto_Convenio As New ADODB.Recordset
        Dim ln_Comando As String
        Dim rs_Boleto_Parcelas As New ADODB.Recordset
        Dim rs_Boleto_Gerar As New ADODB.Recordset
        Dim saveFileRemessa As New SaveFileDialog
        ' Line counter shared by header, details and trailer: the header takes 1, each staged row
        ' the next value, and the trailer the value after the last detail. Three staged rows
        ' therefore give 000001 to 000005, and an empty staging set gives 000001 and 000002.
        Dim nr_Sequencia As Integer = 1
        Dim vl_Juros As String = ""
        Dim vl_Multa As String = ""
        Dim vl_Protesto As String = ""
        Dim vl_Desconto As String = ""
        ' These address pieces are declared once for the whole method and reused row after row.
        ' The loop clears endereço and bairro before each row, while CEP, city and UF are always
        ' overwritten by one of the two branches that fill them.
        Dim ln_Ds_Endereco As String = ""
        Dim ln_Ds_Bairro As String = ""
        Dim ln_NR_CEP As String = ""
        Dim ln_Ds_Cidade As String = ""
        Dim ln_Ds_UF As String = ""
        Dim nr_Convenio As Long

        ' txt_Convenio must hold a whole number. The text is converted to Long here, outside the
        ' Try, and the same value filters the folder lookup, the convênio query and the closing
        ' NR_REMESSA update, each of which embeds it directly in SQL text.
        nr_Convenio = txt_Convenio.Text

        ' The default Remessas folder under the application directory is created whether or not a
        ' configured path exists, so the dialog always has a fallback start folder.
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")

        saveFileRemessa.Title = "Arquivo Texto"
        ' The suggested name is REM, then the login date with its slashes removed, then the
        ' current hour as two digits, so a file saved during hour 9 ends in 09.txt. The user may
        ' change it in the dialog.
        saveFileRemessa.FileName = "REM" & Replace(Dt_Servidor_Login, "/", "") & Format(Hour(Now), "00") & ".txt"
        saveFileRemessa.Filter = "Texto (*.txt) |*.txt"

        Dim Ds_Caminho As String = ""
        ' Looks up the convênio's configured remittance folder. When it is non-blank the folder is
        ' created if needed and the dialog opens there; otherwise the dialog opens in the
        ' application's Remessas folder.
        Ds_Caminho = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & nr_Convenio, "", "")
        If Trim(Ds_Caminho) <> "" Then If Not Directory.Exists(Ds_Caminho) Then Directory.CreateDirectory(Ds_Caminho)
        If Trim(Ds_Caminho) <> "" Then
            saveFileRemessa.InitialDirectory = Ds_Caminho
        Else
            saveFileRemessa.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Nothing is written or updated when the dialog is cancelled or returns a blank name.
        If saveFileRemessa.ShowDialog() = DialogResult.OK Then
            If Trim(saveFileRemessa.FileName) <> "" Then
                ' Opening the writer with append set to False creates or truncates the file at
                ' once, so even the early exit for an unknown convênio leaves an empty file
                ' behind. ASCII encoding writes any non-ASCII character as a single '?', which
                ' keeps every column at one byte per character. Address parts are passed through
                ' RemoveAcentos before being written.
                Dim Dat As New StreamWriter(saveFileRemessa.FileName, False, System.Text.Encoding.ASCII)

                Try

                    ' DoEvents lets the main form repaint its status text while this long routine
                    ' runs on the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()

                    With rs_Boleto_Convenio
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount reliable here and in the
                        ' staged-row query. Both the zero-row test and the reading of the company
                        ' number depend on it.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' This single convênio row supplies agency, account, branch name,
                        ' carteira, command, species, aceite, instructions and default rates for
                        ' every line of the file.
                        ln_Comando = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & nr_Convenio
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Boleto_Convenio, ln_Comando)
                        ln_Comando = String.Empty


                        'Caso não existe nenhum boleto.
                        If .RecordCount = 0 Then
                            ' Zero rows means no convênio matched nr_Convenio. The writer is
                            ' closed and the method leaves before the header, so NR_REMESSA is not
                            ' incremented and no titles are updated.
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Dat.Close()
                            Exit Sub
                        Else

                            ' The header is one fixed-width record, built from these pieces in
                            ' order: 26 characters of literals; a 0; the four-digit agency; 55;
                            ' the eleven-character agency-account-digit block (with a
                            ' one-character NR_CONTACORRENTE_DV); two blanks; the 30-character
                            ' branch name; 399 with the name padded to 15; the six-digit date;
                            ' 01600; BPI; two blanks; LANCV08; 277 blanks; and the six-digit
                            ' sequence. These add up to 400, the same width as the trailer written
                            ' after the loop.
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()

                            '00 - Código do tipo de Registro da Empresa
                            '01, 02, 03, 04, 05, 06 - Código da Agencia = Arquivo Texto
                            '07, 08 - Código de Serviço = Arquivo Texto
                            '08, 09, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26 - Brancos
                            Dat.Write("01REMESSA01COBRANCA       ")
                            Dat.Write("0") '27, 28, 29, 30 - Código da Agencia
                            Dat.Write(Format(CDbl(.Fields!NR_AGENCIA.Value), "0000"))
                            Dat.Write("55") '31, 32, 33, 34, 35, 36, 37, 38, 39, 40, 41 - Código da conta
                            ' With agency 12 and account 3456 this block reads 0012003456,
                            ' followed by NR_CONTACORRENTE_DV as stored.
                            Dat.Write(Format(CDbl(.Fields!NR_AGENCIA.Value), "0000") & Format(CDbl(.Fields!NR_CONTACORRENTE.Value), "000000") & .Fields!NR_CONTACORRENTE_DV.Value)
                            Dat.Write(Space(2)) '42, 43 - Código da Conta = Arquivo Texto

                            '44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 58, 59, 60, 61, 62, 63, 64, 65, 66, 67, 68, 69, 70, 71, 72, 73 - Nome do Cliente
                            If Len(.Fields!DS_FILIAL.Value) > 30 Then
                                Dat.Write(Mid(.Fields!DS_FILIAL.Value, 1, 30))
                            Else
                                ' Shorter branch names are padded with spaces to exactly 30
                                ' characters, and longer ones are cut at 30 just above, so the
                                ' bank code always starts at the same column. A 12-character name
                                ' gets 18 spaces.
                                Dat.Write(.Fields!DS_FILIAL.Value & Space(30 - Len(.Fields!DS_FILIAL.Value)))
                            End If

                            '74, 75, 76 - Código do Banco
                            '77, 78, 79, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90 - Nome do Banco
                            Dat.Write("399" & String.Format("{0,-15}", "HSBC"))

                            '91, 92, 93, 94, 95, 96 - Código de Remessa
                            '97, 98, 99, 100, 101, 102 - Data de gravação
                            Dat.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))

                            '103, 104, 105, 106, 107, 108 - Brancos
                            Dat.Write("01600")
                            '109, 110 - Código do Saldo - Arquivo Texto
                            Dat.Write("BPI")
                            '111, 112, 113, 114, 115, 116, 117, 118, 119, 120 - Brancos
                            Dat.Write(Space(2))
                            '121, 122, 123, 124, 125, 126, 127, 128 - Literal Remessa
                            Dat.Write("LANCV08")

                            '129, 130, 131, 132, 133, 134, 135, 136, 137, 138, 139, 140, 141, 142, 143, 144, 145, 146, 147, 148, 149, 150, 151, 152, 153, 154, 155, 156, 157, 158 - Brancos
                            Dat.Write(Space(277))
                            '159, 160, 161, 162, 163, 164 - Número adicional do Convênio
                            Dat.Write(Format(nr_Sequencia, "000000") & vbNewLine)

                            ' The header used sequence 1, so the first detail line gets 2.
                            nr_Sequencia = nr_Sequencia + 1

                            With rs_Boleto_Parcelas
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Reads the rows staged for Codigo_Usuario in the temporary
                                ' remittance table, so only boletos staged under this user are
                                ' exported. Each row becomes exactly one detail line.
                                ln_Comando = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Boleto_Parcelas, ln_Comando)
                                ln_Comando = String.Empty

                                ' Punctuation is stripped so the length tells a CNPJ (14 digits,
                                ' e.g. from 99.999.999/9999-99) from a CPF (11 digits, from
                                ' 999.999.999-99). The company number is read once from the first
                                ' row and reused in every detail record; with no staged row it is
                                ' left empty.
                                Dim ln_NR_CPFCNPJ_Empresa As String = If(.RecordCount > 0, Replace(.Fields!NR_CPFCNPJ_EMPRESA.Value, ".", ""), "")
                                ln_NR_CPFCNPJ_Empresa = Replace(ln_NR_CPFCNPJ_Empresa, "/", "")
                                ln_NR_CPFCNPJ_Empresa = Replace(ln_NR_CPFCNPJ_Empresa, "-", "")

                                Dim ln_NR_CPFCNPJ_Cliente As String = ""

                                ' With no staged rows this block is skipped and the file holds
                                ' only the header and a trailer numbered 000002. The run still
                                ' goes on to the counter update below.
                                If .RecordCount > 0 Then

                                    ' Both start as the text "0". NossoNumero is reassigned for
                                    ' every detail line by whichever branch writes it.
                                    Dim NossoNumero As String = 0
                                    Dim ln_CNDV As String = 0

                                    'Cria o objeto bandeira 
                                    Dim conex As jalneMex.Conexao = New jalneMex.Conexao()

                                    'Instancia as propriedades existentes na classe conexao 
                                    conex.Ds_Usuario = frm_Principal.st_Usuario.Text
                                    ' The Conexao object is filled with the session's user,
                                    ' period, UF, database connections, company, branch and user
                                    ' codes and main-form controls. It is then handed to the
                                    ' jalneMex.Boleto constructor. That Boleto instance is built
                                    ' once before the loop, and within this method only its CN_DV
                                    ' method is called.
                                    conex.Ds_Periodo = frm_Principal.st_Periodo.Text
                                    conex.Ds_UF = frm_Principal.st_UF.Text
                                    conex.st_Status_Principal = frm_Principal.st_Status
                                    conex.Tag_Exportacao = ""
                                    conex.frm_Pai_Principal = frm_Principal
                                    conex.CnBanco_Principal = CnBanco
                                    conex.CnBanco_Log_Principal = CnBanco_Log
                                    conex.X_Database_Log_Principal = X_Database_Log
                                    conex.Codigo_Empresa_Principal = Codigo_Empresa
                                    conex.Codigo_Filial_Principal = Codigo_Filial
                                    conex.Codigo_Usuario_Principal = Codigo_Usuario
                                    conex.ErrorProvider_Principal = frm_Principal.ErrorProvider
                                    conex.img_Menus_Principal = frm_Principal.img_Menus
                                    conex.sta_Menu_Principal = frm_Principal.sta_Menu
                                    conex.Loading_Principal = frm_Principal.Loading
                                    conex.User_DB_Principal = User_DB
                                    conex.Senha_DB_Principal = Senha_DB
                                    conex.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                                    conex.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                                    conex.frm_Chamou_Principal = frm_Chamou

                                    'Instancia a classe com as propriedades do objeto bandeira 
                                    Dim bole As jalneMex.Boleto = New jalneMex.Boleto(conex)

                                    ' One pass per staged row. Each pass writes exactly one detail
                                    ' line ending in vbNewLine, then advances both the sequence
                                    ' and the recordset.
                                    While Not .EOF

                                        ' A per-entity value greater than zero overrides the
                                        ' convênio default; zero or a negative value falls back to
                                        ' the convênio's own field. The same rule picks interest,
                                        ' protest days and discount days below. Because of CDbl, a
                                        ' null in an entity column raises an exception, which the
                                        ' Catch handles.
                                        If CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value) > 0 Then
                                            vl_Multa = rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value
                                        Else
                                            vl_Multa = rs_Boleto_Convenio.Fields!PR_MULTA_BOLETO.Value
                                        End If
                                        vl_Multa = Format(CDbl(vl_Multa), "Standard")

                                        ' vl_Juros is later multiplied by the row's VL_SALDO to
                                        ' produce the 13-digit mora field in both branches.
                                        If CDbl(rs_Boleto_Parcelas.Fields!PR_JUROS_BOLETO_ENTIDADE.Value) > 0 Then
                                            vl_Juros = rs_Boleto_Parcelas.Fields!PR_JUROS_BOLETO_ENTIDADE.Value
                                        Else
                                            vl_Juros = rs_Boleto_Convenio.Fields!PR_JUROS_BOLETO.Value
                                        End If

                                        ' vl_Protesto decides the two protest-day characters near
                                        ' the end of every detail line.
                                        If CDbl(rs_Boleto_Parcelas.Fields!NR_DIAS_PROTESTO_ENTIDADE.Value) > 0 Then
                                            vl_Protesto = rs_Boleto_Parcelas.Fields!NR_DIAS_PROTESTO_ENTIDADE.Value
                                        Else
                                            vl_Protesto = rs_Boleto_Convenio.Fields!NR_DIAS_PROTESTO.Value
                                        End If

                                        If CDbl(rs_Boleto_Parcelas.Fields!NR_DIAS_DESCONTO_BOLETO.Value) > 0 Then
                                            vl_Desconto = rs_Boleto_Parcelas.Fields!NR_DIAS_DESCONTO_BOLETO.Value
                                        Else
                                            vl_Desconto = rs_Boleto_Convenio.Fields!NR_DIAS_DESCONTO_BOLETO.Value
                                        End If

                                        ' Shows the document number as eight digits, so 4567
                                        ' appears as 00004567.
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_DOCUMENTO.Value), "00000000") & "."
                                        Application.DoEvents()

                                        ' Either flag set to "1" makes this an instruction line
                                        ' for an existing title (write-off or due-date change);
                                        ' otherwise the row is sent as a new-title entry. When
                                        ' both flags are "1", the write-off wins in the date and
                                        ' value choices further down.
                                        If rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_BAIXA.Value = "1" Or rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Value = "1" Then

                                            '00 - Código do tipo de Registro = Sempre 1
                                            Dat.Write("1")

                                            '01, 02 - Código de Inscrição = Sempre 01 para CPF e 02 para CNPJ
                                            '03, 04, 05, 06, 07, 08, 09, 10, 11, 12, 13, 14, 15, 16 - Número da inscrição = Sempre 01 para CPF e 02 para CNPJ
                                            If Len(ln_NR_CPFCNPJ_Empresa) = 14 Then
                                                Dat.Write("02")
                                            ElseIf Len(ln_NR_CPFCNPJ_Empresa) = 11 Then
                                                Dat.Write("01")
                                            Else
                                                ' Lengths other than 14 or 11 digits are coded 99,
                                                ' and the number itself is still written zero-padded
                                                ' below.
                                                Dat.Write("99")
                                            End If

                                            ' PadLeft fills the number to 14 characters with
                                            ' leading zeros, so an 11-digit CPF such as
                                            ' 12345678909 is written as 00012345678909. A longer
                                            ' string is written whole.
                                            Dat.Write(ln_NR_CPFCNPJ_Empresa.PadLeft(14, "0"c)) '01 - Código do Tipo Registro
                                            Dat.Write("0") '02, 03, 04 - Código da Agência
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!NR_AGENCIA.Value), "0000"))
                                            Dat.Write("00") '05, 06 - Brancos
                                            '07, 08, 09, 10 - Código de agência = criado
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!NR_AGENCIA.Value), "0000"))  '11, 12, 13, 14, 15, 16 - Código da Conta
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!NR_CONTACORRENTE.Value), "000000"))
                                            Dat.Write(rs_Boleto_Convenio.Fields!NR_CONTACORRENTE_DV.Value) '17 - Dígito de Conferencia
                                            Dat.Write(Space(2)) '18, 19 - Brancos

                                            ' Twenty-five characters: two blanks, twelve zeros and
                                            ' eleven blanks. This is the same width as the entry
                                            ' branch's CR control field, but no lançamento or
                                            ' parcel reference is put here.
                                            Dat.Write("  000000000000" & Space(11)) '20, 21 - Books envio - Fixo '21 ... Zeros - Brancos

                                            'Varifica se o call cliente usa nosso numero próprio na hora de gerar o arquivo de remessa.
                                            If rs_Boleto_Convenio.Fields!X_GERANOSSONUMERO.Value = False Then
                                                ' With X_GERANOSSONUMERO false, the nosso número
                                                ' field is eleven zeros.
                                                NossoNumero = 0
                                                Dat.Write(Format(CDbl(NossoNumero), "00000000000"))   '57, 58, 59, 60, 61, 62, 63, 64, 65, 66, 67 - Número do Banco
                                            Else

                                                ' CN_DV receives the convênio and nosso número, each
                                                ' forced to five digits, together with 399, False
                                                ' and 7; its result is appended to that ten-digit
                                                ' prefix. The text then goes through CDbl, which
                                                ' drops leading zeros, and is formatted back to at
                                                ' least eleven digits. For example, convênio 123 and
                                                ' nosso número 45 give the prefix 0012300045, and a
                                                ' one-character CN_DV result completes the eleven
                                                ' characters.
                                                ln_CNDV = bole.CN_DV(Format(CDbl(rs_Boleto_Parcelas.Fields!NR_CONVENIO.Value), "00000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_NOSSO_NUMERO.Value), "00000"), "399", False, 7)
                                                NossoNumero = Format(CDbl(rs_Boleto_Parcelas.Fields!NR_CONVENIO.Value), "00000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_NOSSO_NUMERO.Value), "00000") & ln_CNDV
                                                Dat.Write(Format(Format(CDbl(NossoNumero), "00000000000"), "")) '57, 58, 59, 60, 61, 62, 63, 64, 65, 66, 67 - Número do Banco
                                            End If

                                            Dat.Write("000000")
                                            Dat.Write("00000000000")
                                            Dat.Write("000000")
                                            Dat.Write("00000000000")
                                            ' NR_CARTEIRA is written as stored, without padding,
                                            ' so its width is whatever the column holds.
                                            Dat.Write(rs_Boleto_Convenio.Fields!NR_CARTEIRA.Value)   '108 - Código da Carteira = 1
                                            ' The occurrence code comes from GetCodigoOcorrencia,
                                            ' which receives the row's write-off flag and its
                                            ' convênio number.
                                            Dat.Write(GetCodigoOcorrencia(rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_BAIXA.Value, rs_Boleto_Parcelas.Fields!NR_CONVENIO.Value)) '109, 110 - Código da Ocorrência
                                            Dat.Write("0000000000") '111, 112, 113, 114, 115, 116, 117, 118, 119, 120 - Número do Documento
                                            ' A due date is sent only for a pure due-date change.
                                            ' A write-off, whether alone or together with the
                                            ' change flag, sends six zeros.
                                            If rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO.Value = "1" AndAlso rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_BAIXA.Value = "0" Then
                                                Dat.Write(Format(CDate(rs_Boleto_Parcelas.Fields!DT_VENCIMENTO.Value), "ddMMyy")) '121, 122, 123, 124, 125, 126 - Data de Vencimento
                                            Else
                                                Dat.Write("000000")
                                            End If

                                            ' A write-off reports the full installment VL_PARCELA;
                                            ' a due-date change reports the remaining VL_SALDO.
                                            ' Both are turned into cents with Int, which drops
                                            ' fractions, so 1234.567 becomes 0000000123456.
                                            If rs_Boleto_Parcelas.Fields!X_GERAR_OCORRENCIA_BAIXA.Value = "1" Then
                                                Dat.Write(Format(Int(rs_Boleto_Parcelas.Fields!VL_PARCELA.Value * 100), "0000000000000")) '127, 128, 129, 130, 131, 132, 133, 134, 135, 136, 137, 138, 139 - Valor do Título
                                            Else
                                                Dat.Write(Format(Int(rs_Boleto_Parcelas.Fields!VL_SALDO.Value * 100), "0000000000000")) '127, 128, 129, 130, 131, 132, 133, 134, 135, 136, 137, 138, 139 - Valor do Título
                                            End If

                                            Dat.Write("000")        '140, 141, 142 - Código do Banco
                                            Dat.Write("00000")      '143, 144, 145, 146, 147 - Agência Cobradora
                                            Dat.Write("00")         '148, 149 - Código da Carteira
                                            Dat.Write(Space(1))     '150 - Código da Carteira

                                            Dat.Write("000000")                                                         '151, 152, 153, 154, 155, 156 - Data de Vencimento
                                            Dat.Write("00")                                                             '157, 158 - Código da Moeda = Zero
                                            Dat.Write("00")                                                             '159, 160 - Número do Cartório = Zero
                                            ' The juros rate multiplies the balance directly, and
                                            ' the numeric format rounds to a whole number. A
                                            ' balance of 1500 with a rate of 0.33 writes
                                            ' 0000000000495.
                                            Dat.Write(Format(rs_Boleto_Parcelas.Fields!VL_SALDO.Value * CDbl(vl_Juros), "0000000000000")) '161, 162, 163, 164, 165, 166, 167, 168, 169, 170, 171, 172, 173 - Valor do Juro Mora = Vl_Saldo * Juros
                                            Dat.Write("000000")                                                         '174, 175, 176, 177, 178, 179 - Data Limite para Concesão de Desconto = 4
                                            Dat.Write("0000000000000")                                                  '180, 181, 182, 183, 184, 185, 186, 187, 188, 189, 190, 191, 192 - Valor do Desconto = Zero
                                            Dat.Write("0000000000000")                                                  '193, 194, 195, 196, 197, 198, 199, 200, 201, 202, 203, 204, 205 - Valor do I.O.F
                                            Dat.Write("0000000000000")                                                  '206, 207, 208, 209, 210, 211, 212, 213, 214, 215, 216, 217, 218 - Valor do abatimento
                                        Else

                                            '00 - Código do tipo de Registro = Sempre 1
                                            Dat.Write("1")

                                            '01,02 - Código de Inscrição = Sempre 01 para CPF e 02 para CNPJ
                                            '03, 04, 05, 06, 07, 08, 09, 10, 11, 12, 13, 14, 15, 16 - Número da inscrição = Sempre 01 para CPF e 02 para CNPJ
                                            '01 - Código do Tipo Registro

                                            If Len(ln_NR_CPFCNPJ_Empresa) = 14 Then
                                                Dat.Write("02")
                                            ElseIf Len(ln_NR_CPFCNPJ_Empresa) = 11 Then
                                                Dat.Write("01")
                                            Else
                                                Dat.Write("99")
                                            End If

                                            Dat.Write(ln_NR_CPFCNPJ_Empresa.PadLeft(14, "0"c))

                                            Dat.Write("0") '17 - Dígito de Conferencia = Sempre 0
                                            ' These lines repeat the header's account block: 0,
                                            ' the four-digit agency, 55, then agency, six-digit
                                            ' account and NR_CONTACORRENTE_DV. The control field
                                            ' after it is CR, the six-digit CD_LANCAMENTO, the
                                            ' six-digit NR_PARCELA and eleven blanks, so
                                            ' lançamento 123, parcel 2 gives CR000123000002.
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!NR_AGENCIA.Value), "0000"))
                                            Dat.Write("55") '02, 03, 04 - Código da Agência = Sempre Zeros - 000

                                            '05, 06 - Brancos = Sempre Zeros - 00

                                            '07, 08, 09, 10 - Código de agência = criado = Sempre Zeros - 0000
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!NR_AGENCIA.Value), "0000") & Format(CDbl(rs_Boleto_Convenio.Fields!NR_CONTACORRENTE.Value), "000000") & rs_Boleto_Convenio.Fields!NR_CONTACORRENTE_DV.Value)
                                            '11, 12, 13, 14, 15, 16 - Código da Conta = Sempre Zeros - 000000
                                            '17 - Dígito de Conferencia
                                            Dat.Write(Space(2))                                                '18, 19 - Brancos

                                            'Gera Numero Controle Código Empresa
                                            Dat.Write("CR" & Format(CDbl(rs_Boleto_Parcelas.Fields!CD_LANCAMENTO.Value), "000000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_PARCELA.Value), "000000") & Space(11)) '20, 21 - Controle Empresa - Parece ta fixo - 'CR' + Zeros - 000000 = Lançamento + Parcela

                                            'Varifica se o call cliente usa nosso numero próprio na hora de gerar o arquivo de remessa.
                                            If rs_Boleto_Convenio.Fields!X_GERANOSSONUMERO.Value = False Then
                                                NossoNumero = 0
                                                Dat.Write(Format(CDbl(NossoNumero), "00000000000"))   '57, 58, 59, 60, 61, 62, 63, 64, 65, 66, 67 - Número do Banco
                                            Else

                                                ' Same nosso número construction as in the
                                                ' instruction branch, so both kinds of line identify
                                                ' a title the same way.
                                                ln_CNDV = bole.CN_DV(Format(CDbl(rs_Boleto_Parcelas.Fields!NR_CONVENIO.Value), "00000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_NOSSO_NUMERO.Value), "00000"), "399", False, 7)
                                                NossoNumero = Format(CDbl(rs_Boleto_Parcelas.Fields!NR_CONVENIO.Value), "00000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_NOSSO_NUMERO.Value), "00000") & ln_CNDV
                                                Dat.Write(Format(Format(CDbl(NossoNumero), "00000000000"), "")) '57, 58, 59, 60, 61, 62, 63, 64, 65, 66, 67 - Número do Banco
                                            End If

                                            Dat.Write("000000")                                                         '68, 69, 70, 71, 72, 73 - Data do Desconto = Zeros - 000000
                                            Dat.Write("00000000000")                                                    '74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84 - Data de emissão ou Empresa Controle = Zeros - 00000000000
                                            Dat.Write("000000")                                                         '85, 86, 87, 88, 89, 90 - Data limite para desconto = Zeros - 000000
                                            Dat.Write("00000000000")                                                    '91, 92, 93, 94, 95, 96, 97, 98, 99, 100, 101 - Operação de desconto = Zeros - 00000000000
                                            Dat.Write(rs_Boleto_Convenio.Fields!NR_CARTEIRA.Value)                      '102 - Código da Carteira = 1
                                            ' For new entries the occurrence code is the
                                            ' convênio's CD_COMANDO as two digits, the same for
                                            ' every row. Instruction lines take theirs from
                                            ' GetCodigoOcorrencia instead.
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!CD_COMANDO.Value), "00"))         '103, 104 - Código da Ocorrência - 01 Entrada de títulos
                                            ' The document field joins the eight-digit
                                            ' NR_DOCUMENTO with the two-digit NR_PARCELA, so
                                            ' document 4567, parcel 3 gives 0000456703.
                                            Dat.Write(Format(CDbl(rs_Boleto_Parcelas.Fields!NR_DOCUMENTO.Value), "00000000") & Format(CDbl(rs_Boleto_Parcelas.Fields!NR_PARCELA.Value), "00")) '105, 106, 107, 108, 109, 110, 111, 112, 113, 114 - Número do Documento
                                            Dat.Write(Format(CDate(rs_Boleto_Parcelas.Fields!DT_VENCIMENTO.Value), "ddMMyy"))    '115, 116, 117, 118, 119, 120 - Data de Vencimento
                                            ' The title value is the remaining balance in cents,
                                            ' with fractions dropped by Int, so 250.5 becomes
                                            ' 0000000025050.
                                            Dat.Write(Format(Int(rs_Boleto_Parcelas.Fields!VL_SALDO.Value * 100), "0000000000000")) '121, 122, 123, 124, 125, 126, 127, 128, 129, 130, 131, 132, 133 - Valor do Título
                                            Dat.Write("399")                                           '134, 135, 136 - Código do Banco
                                            Dat.Write("00000")                                       '137, 138, 139, 140, 141 - Agência Cobradora = Zeros - 00000
                                            Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!CD_ESPECIE.Value), "00"))                      '142, 143 - Espécie de documento = 2
                                            ' DS_ACEITE is written as stored, without padding.
                                            Dat.Write(rs_Boleto_Convenio.Fields!DS_ACEITE.Value)                      '144 - Aceite
                                            Dat.Write(Format(rs_Boleto_Parcelas.Fields!DT_EMISSAO.Value, "ddMMyy"))   '145, 146, 147, 148, 149, 150 - Data de Emissão
                                            ' A first instruction that is null or not numeric is
                                            ' sent as 00.
                                            If IsNumeric(rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value) Then
                                                Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value), "00"))
                                            Else
                                                Dat.Write("00")    '151, 152 - Instrução 1
                                            End If

                                            If IsNumeric(rs_Boleto_Convenio.Fields!CD_SEGUNDA_INSTRUCAO.Value) Then
                                                ' The second instruction is sent only when it is
                                                ' numeric and differs from the first. A repeat of
                                                ' the first code becomes 00, so the same code is not
                                                ' sent twice.
                                                If rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value <> rs_Boleto_Convenio.Fields!CD_SEGUNDA_INSTRUCAO.Value Then
                                                    Dat.Write(Format(CDbl(rs_Boleto_Convenio.Fields!CD_SEGUNDA_INSTRUCAO.Value), "00"))
                                                Else
                                                    Dat.Write("00")
                                                End If
                                            Else
                                                Dat.Write("00")
                                            End If

                                            ' Same mora calculation as in instruction lines:
                                            ' balance times the juros rate, rounded to a whole
                                            ' number.
                                            Dat.Write(Format(rs_Boleto_Parcelas.Fields!VL_SALDO.Value * CDbl(vl_Juros), "0000000000000")) '153, 154, 155, 156, 157, 158, 159, 160, 161, 162, 163, 164, 165 - Valor da Mora
                                            Dat.Write("000000")                 '166, 167, 168, 169, 170, 171 - Data Limite para concessão de desconto
                                            Dat.Write("0000000000000")                                                  '172, 173, 174, 175, 176, 177, 178, 179, 180 181, 182, 183, 184 - Valor do desconto
                                            Dat.Write("0000000000000")                                                  '185, 186, 187, 188, 189, 190, 191, 192, 193, 194, 195, 196, 197 - Valor do I.O.F
                                            '198, 199, 200, 201, 202, 203, 204, 205, 206, 207, 208, a209, 210 - Valor do Abatimento
                                            If Not IsDBNull(rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value) Then
                                                ' What is written here depends on the first
                                                ' instruction code. Code 15 sends a penalty date,
                                                ' the penalty value and three blanks. Code 73 sends
                                                ' six blanks, the penalty value and three digits of
                                                ' days. Any other code, a blank or a null sends
                                                ' thirteen zeros. In the thirteen-zero case, with
                                                ' one-character carteira, aceite and account digit
                                                ' and a two-character occurrence code, both detail
                                                ' branches reach 218 characters before the payer
                                                ' section. The payer section adds 182 more, for a
                                                ' 400-character line.
                                                If Trim(rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value) <> "" Then
                                                    If rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value = 15 Then
                                                        If Not IsDBNull(rs_Boleto_Parcelas.Fields!DT_VENCIMENTO.Value) Then
                                                            If Trim(rs_Boleto_Parcelas.Fields!DT_VENCIMENTO.Value) <> "" Then
                                                                ' The penalty date starts at the due date. When
                                                                ' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO is filled,
                                                                ' the date moves forward by that many days, so a due
                                                                ' date plus 5 days is written in ddMMyy form.
                                                                ' Without a due date, six zeros are sent.
                                                                Dim dtMulta As Date = rs_Boleto_Parcelas.Fields!DT_VENCIMENTO.Value
                                                                If Not IsDBNull(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value) Then
                                                                    If Trim(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value) <> "" Then dtMulta = dtMulta.AddDays(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value)
                                                                End If
                                                                Dat.Write(Format(dtMulta, "ddMMyy")) '151, 152, 153, 154, 155, 156 - Data da Multa
                                                            Else
                                                                Dat.Write("000000") '151, 152, 153, 154, 155, 156 - Data da Multa
                                                            End If
                                                        Else
                                                            Dat.Write("000000") '151, 152, 153, 154, 155, 156 - Data da Multa
                                                        End If

                                                        ' The rate is formatted with at least two integer
                                                        ' digits and exactly two decimals, and grouping
                                                        ' commas are removed. Where the culture uses a
                                                        ' period for decimals, 2 becomes 02.00 and 1234.5
                                                        ' becomes 1234.50. The fallback here is the staged
                                                        ' row's PR_MULTA_BOLETO, not the convênio's.
                                                        If CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value) > 0 Then
                                                            Dat.Write(Replace(Format(CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value), "#,##00.00"), ",", "")) '157, 158, 159, 160, 161, 162, 163, 164, 165, 166, 167, 168, 169 - Valor Fixo da Multa
                                                        Else
                                                            Dat.Write(Replace(Format(CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO.Value), "#,##00.00"), ",", "")) '157, 158, 159, 160, 161, 162, 163, 164, 165, 166, 167, 168, 169 - Valor Fixo da Multa
                                                        End If
                                                        Dat.Write(Space(3)) '170, 171, 172 - Brancos

                                                    ElseIf rs_Boleto_Convenio.Fields!CD_PRIMEIRA_INSTRUCAO.Value = 73 Then
                                                        Dat.Write(Space(6)) '151, 152, 153, 154, 155, 156 - Data da Multa = brancos

                                                        If CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value) > 0 Then
                                                            Dat.Write(Replace(Format(CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO_ENTIDADE.Value), "#,##00.00"), ",", "")) '157, 158, 159, 160, 161, 162, 163, 164, 165, 166, 167, 168, 169 - Valor Fixo da Multa
                                                        Else
                                                            Dat.Write(Replace(Format(CDbl(rs_Boleto_Parcelas.Fields!PR_MULTA_BOLETO.Value), "#,##00.00"), ",", "")) '157, 158, 159, 160, 161, 162, 163, 164, 165, 166, 167, 168, 169 - Valor Fixo da Multa
                                                        End If

                                                        If Not IsDBNull(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value) Then
                                                            If Trim(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value) <> "" Then
                                                                ' Days after the due date are written as three
                                                                ' digits, so 5 becomes 005. An empty or null value
                                                                ' gives 000.
                                                                Dat.Write(Format(rs_Boleto_Parcelas.Fields!NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO.Value, "000"))          '173, 174, 175 - Dias para cobrar a multa após o vencimento
                                                            Else
                                                                Dat.Write("000")
                                                            End If
                                                        Else
                                                            Dat.Write("000")
                                                        End If
                                                    Else
                                                        Dat.Write("0000000000000") '170, 171, 172, 173, 174, 175, 176, 177, 178, 179, 180, 181, 182 - Brancos
                                                    End If
                                                Else
                                                    Dat.Write("0000000000000") '170, 171, 172, 173, 174, 175, 176, 177, 178, 179, 180, 181, 182 - Brancos
                                                End If
                                            Else
                                                Dat.Write("0000000000000") '170, 171, 172, 173, 174, 175, 176, 177, 178, 179, 180, 181, 182 - Brancos
                                            End If

                                        End If


                                        ' Punctuation is removed from the payer's document before
                                        ' its length is tested below. For example, 123.456.789-09
                                        ' becomes 12345678909: eleven digits, coded 01, and
                                        ' written as 00012345678909.
                                        ln_NR_CPFCNPJ_Cliente = Replace(.Fields!NR_CPFCNPJ_CLIENTE.Value, ".", "")
                                        ln_NR_CPFCNPJ_Cliente = Replace(ln_NR_CPFCNPJ_Cliente, "/", "")
                                        ln_NR_CPFCNPJ_Cliente = Replace(ln_NR_CPFCNPJ_Cliente, "-", "")

                                        ' Cleared on every row so that a row without address data
                                        ' does not inherit the previous payer's street or
                                        ' neighbourhood.
                                        ln_Ds_Endereco = ""
                                        ln_Ds_Bairro = ""
                                        ' A filled DS_ENDERECO_COBRANCA selects the billing
                                        ' address columns; otherwise the registered address
                                        ' columns are used. Each present part is joined with
                                        ' single spaces in the order street, number, letter,
                                        ' complement, neighbourhood. Street, complement and
                                        ' neighbourhood are trimmed and passed through
                                        ' RemoveAcentos, while number and letter are appended as
                                        ' stored.
                                        If Not IsDBNull(.Fields!DS_ENDERECO_COBRANCA.Value) Then

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!DS_ENDERECO_COBRANCA.Value) Then
                                                ln_Ds_Endereco = (rs_Boleto_Parcelas.Fields!DS_ENDERECO_COBRANCA.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!NR_NUMERO_COBRANCA.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & rs_Boleto_Parcelas.Fields!NR_NUMERO_COBRANCA.Value
                                            End If

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!DS_LETRA_COBRANCA.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & rs_Boleto_Parcelas.Fields!DS_LETRA_COBRANCA.Value
                                            End If

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!DS_COMPLEMENTO_COBRANCA.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & (rs_Boleto_Parcelas.Fields!DS_COMPLEMENTO_COBRANCA.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!DS_BAIRRO_COBRANCA.Value) Then
                                                ' The neighbourhood ends the joined address line,
                                                ' which is later cut to 38 characters, and also
                                                ' fills its own 12-character field.
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & (rs_Boleto_Parcelas.Fields!DS_BAIRRO_COBRANCA.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(rs_Boleto_Parcelas.Fields!DS_BAIRRO_COBRANCA.Value) Then
                                                ln_Ds_Bairro = (rs_Boleto_Parcelas.Fields!DS_BAIRRO_COBRANCA.Value.ToString.Trim).RemoveAcentos
                                            End If

                                        Else

                                            If Not IsDBNull(.Fields!DS_ENDERECO.Value) Then
                                                ln_Ds_Endereco = (.Fields!DS_ENDERECO.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields!NR_NUMERO.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & .Fields!NR_NUMERO.Value
                                            End If

                                            If Not IsDBNull(.Fields!DS_LETRA.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & .Fields!DS_LETRA.Value
                                            End If

                                            If Not IsDBNull(.Fields!DS_COMPLEMENTO.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & (.Fields!DS_COMPLEMENTO.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields!DS_BAIRRO.Value) Then
                                                ln_Ds_Endereco = ln_Ds_Endereco & " " & (.Fields!DS_BAIRRO.Value.ToString.Trim).RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields!DS_BAIRRO.Value) Then
                                                ln_Ds_Bairro = (.Fields!DS_BAIRRO.Value.ToString.Trim).RemoveAcentos
                                            End If
                                        End If

                                        ' Billing CEP, city and UF are used only when both the
                                        ' billing city and the billing CEP are present. A row with
                                        ' just one of them falls back to all three registered
                                        ' values.
                                        If Not IsDBNull(.Fields!DS_CIDADE_COBRANCA.Value) AndAlso Not IsDBNull(.Fields!NR_CEP_COBRANCA.Value) Then
                                            ' Dashes and dots are stripped, so 12345-678 becomes
                                            ' 12345678, which is later split into 12345 and 678.
                                            ln_NR_CEP = Replace(Trim(.Fields!NR_CEP_COBRANCA.Value), "-", "")
                                            ln_NR_CEP = Replace(ln_NR_CEP, ".", "")
                                            ' The city is cut to 15 characters here and padded to
                                            ' 15 when written.
                                            ln_Ds_Cidade = Strings.Left(Trim(.Fields!DS_CIDADE_COBRANCA.Value), 15)
                                            ' ToString turns a null billing UF into an empty
                                            ' string, which the two-character pad later fills with
                                            ' blanks.
                                            ln_Ds_UF = .Fields!DS_UF_COBRANCA.Value.ToString
                                        Else
                                            ln_NR_CEP = Replace(Trim(.Fields!NR_CEP.Value), "-", "")
                                            ln_NR_CEP = Replace(ln_NR_CEP, ".", "")
                                            ln_Ds_Cidade = Strings.Left(Trim(.Fields!DS_CIDADE.Value), 15)
                                            ln_Ds_UF = .Fields!DS_UF.Value
                                        End If

                                        '194, 195 - Código da Inscrição = 01 para CPF, 02 para CNPJ e 99 para Outros
                                        If Len(ln_NR_CPFCNPJ_Cliente) = 14 Then 'CNPJ
                                            Dat.Write("02")
                                        ElseIf Len(ln_NR_CPFCNPJ_Cliente) = 11 Then 'CPF
                                            Dat.Write("01")
                                        Else
                                            Dat.Write("99")
                                        End If

                                        '201, 202, 203, 204, 205, 206, 207, 208, 209, 210, 211, 212, 213, 214 - Número do Cliente
                                        'NR_CPFCNPJ_CLIENTE tem que ser numeros.
                                        ln_NR_CPFCNPJ_Cliente = ln_NR_CPFCNPJ_Cliente.PadLeft(14, "0"c)

                                        'NR_CPFCNPJ_CLIENTE tem que ser numeros.
                                        Dat.Write(ln_NR_CPFCNPJ_Cliente)

                                        '216, 215, 217, 218, 219, 220, 221, 222, 223, 224, 225, 226, 227, 228, 229, 230, 231, 232, 233, 234, 235, 236, 237, 238, 239, 240, 
                                        '241, 242, 243, 244, 245, 246, 247, 248, 249, 250, 251, 252, 253, 254 - Nome do Cliente.
                                        '215 - Brancos
                                        Dat.Write(String.Format("{0,-40}", Mid(.Fields!DS_ENTIDADE.Value, 1, 40)))

                                        'Endereço do Cliente/Sacado
                                        Dat.Write(String.Format("{0,-38}", Mid(ln_Ds_Endereco, 1, 38)))

                                        ' The payer name and address just written are cut with Mid
                                        ' and left-aligned with {0,-n}, so they always take
                                        ' exactly 40 and 38 characters. These two blanks follow
                                        ' them.
                                        Dat.Write(Space(2))
                                        '255, 256 - Brancos

                                        '257, 258, 259, 260, 261 - Primeira parte do CEP
                                        '262, 263, 264 - Segunda parte do CEP

                                        '265, 266, 267, 268, 269, 270, 271, 272, 273, 274, 275  - Segunda parte do CEP

                                        '276, 277, 278 - Brancos
                                        Dat.Write(String.Format("{0,-12}", Mid(ln_Ds_Bairro, 1, 12)))

                                        'Grava o CEP do Cliente
                                        Dat.Write(String.Format("{0,-5}", Mid(ln_NR_CEP, 1, 5)))
                                        ' The CEP is split into its first five and next three
                                        ' characters, each padded with spaces. An empty CEP yields
                                        ' eight blanks.
                                        Dat.Write(String.Format("{0,-3}", Mid(ln_NR_CEP, 6, 3)))

                                        Dat.Write(String.Format("{0,-15}", Mid(ln_Ds_Cidade, 1, 15)))
                                        ' UF is padded to two characters, so an empty one
                                        ' keeps the columns aligned.
                                        Dat.Write(String.Format("{0,-2}", ln_Ds_UF))

                                        '303, 304, 305, 306, 307, 308, 309, 310, 311, 312, 313, 314, 315, 316, 317, 318 - Mensagem 1
                                        Dat.Write(String.Format("{0,-40}", Mid(rs_Boleto_Convenio.Fields!DS_INSTRUCOES.Value & "", 1, 40))) '303 - Instruções opcionais
                                        ' A positive protest-day count is written as two digits,
                                        ' so 5 becomes 05. Zero sends two blanks instead.
                                        If CDbl(vl_Protesto) > 0 Then '319, 320 - Dias para protesto
                                            Dat.Write(Format(CDbl(vl_Protesto), "00"))
                                        Else
                                            Dat.Write(Space(2))
                                        End If

                                        '321, 322, 323, 324 - Brancos
                                        Dat.Write("9") '324 - Não Conhecido 
                                        ' After a literal 9, the last six characters of the line
                                        ' are its sequence number. The counter then moves on for
                                        ' the next line or the trailer.
                                        Dat.Write(Format(nr_Sequencia, "000000") & vbNewLine) '325, 326, 327, 328, 329, 330 - Número Sequencial do registro
                                        nr_Sequencia = nr_Sequencia + 1


                                        ' Without MoveNext the While would rewrite the same row
                                        ' forever.
                                        .MoveNext()
                                    End While

                                    ' The staged recordset is closed as soon as its last detail
                                    ' line is written. The convênio recordset stays open until
                                    ' after the trailer.
                                    .Close()
                                    rs_Boleto_Parcelas = Nothing
                                End If
                            End With

                            ' Trailer: a 9, 393 blanks and the sequence number, 400 characters
                            ' like the header.
                            Dat.Write("9")
                            Dat.Write(Space(393))
                            ' No line break follows the trailer's sequence, so the file ends on
                            ' its last digit. The value equals the number of detail lines plus
                            ' two, so it is 000005 after three details.
                            Dat.Write(Format(nr_Sequencia, "000000"))
                        End If

                        .Close()
                        rs_Boleto_Convenio = Nothing
                    End With

                    ' The file is closed before the NR_REMESSA update and the title update, so
                    ' those run only after the whole file has been written.
                    Dat.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    'Caso tudo dê certo, o numero sequencial +1.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & nr_Convenio)

                    ' Atualiza_Titulos_Gerados runs only after the counter update succeeds. An
                    ' exception there or earlier sends control to the Catch, so the success
                    ' message is not shown.
                    Call Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' The writer is closed here too, so whatever was written before the failure
                    ' stays in the file.
                    Dat.Close()

                    ' The error text names this method through reflection, the same caller name
                    ' passed to Abrir_RecordSet and Busca_Campo_Tabela.
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

#End Region

End Class
