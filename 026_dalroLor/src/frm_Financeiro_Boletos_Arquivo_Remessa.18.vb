' Builds a fixed-width bank collection text file (remessa) for the boleto agreement typed on the
' form. The file has one header line, one detail line per pending boleto, and one trailer line,
' and each line is 400 columns when every database value fits its column. The agreement code
' drives every step: it supplies the file name and folder, the header fields, and the defaults
' used when a boleto has no value of its own. Detail rows are read from
' SRE_TMP_FINANCEIRO_BOLETOS_REMESSA for the logged-in user only, so only rows already stored
' there for that user are exported. A running sequence number ties the lines together. After the
' file is closed, the agreement's NR_REMESSA counter is raised and Atualiza_Titulos_Gerados runs.
Imports ADODB
Imports Mivorio.Empresarial.Design.Enumeration.Boleto
Imports Mivorio.Empresarial.Design.Structure.Boleto
Imports nMivorio.Tools
Imports System.IO
Imports System.Text

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

#Region "Rotinas - Layout Boletos"

#Region "AutBank"

    ''' <summary>
    ''' Runs the whole export in one pass on the UI thread: lookups, save dialog, header, detail
    ''' loop, trailer, counter update and the follow-up refresh. Nothing is written if the user
    ''' cancels the dialog or clears the file name.
    ''' </summary>
    Private Sub Gera_Arquivo_AutBank()

        '    Dados -------------------------------------------------------------------------

        Dim Rst_Convenio As New Recordset
        ' Reused for both queries and cleared after each Abrir_RecordSet call.
        Dim Str_SQL As String
        ' Pending boletos of the current user, read once from first to last row in the detail
        ' loop.
        Dim Db_Remessa As New Recordset
        Dim Db_Remessa_Aux As New Recordset

        ' Lets the user confirm or change the proposed file name and folder before anything is
        ' written.
        Dim Banco As New SaveFileDialog

        ' Line sequence written in the last six columns of every line. The header takes 1 and each
        ' detail takes the next number, so the trailer carries the detail count plus 2.
        Dim Seq_Hd As Integer = 1

        Dim perc_multa As String = ""

        Dim taxa_juros As String = ""

        ' Per-row values are kept as strings taken straight from recordset fields and are
        ' converted with CDbl only where they are used or written.
        Dim dias_protesto As String = ""
        Dim qtd_dias_desconto As String = ""

        Dim perc_desconto As String = ""

        ' Sacado address parts, rebuilt for each detail line.
        Dim Endereco As String = ""
        Dim Bairro As String = ""
        Dim CEP As String = ""
        Dim Cidade As String = ""
        Dim Estado As String = ""

        ' Implicit conversion of the form text. A non-numeric value throws here, outside the Try
        ' below, so the error reaches the caller. The same Long is concatenated into both lookups,
        ' the agreement query and the final UPDATE.
        Dim Convenio As Long = txt_Convenio.Text

        '    Fim de Dados ------------------------------------------------------------------

        '    Validações --------------------------------------------------------------------

        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")

        '    Fim de Validações -------------------------------------------------------------

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Número do Convênio."
        ' Lets the status bar repaint before the blocking lookup.
        Application.DoEvents()

        Dim cod_Convenio As String
        ' Agreement number read from TBL_FINANCEIRO_BOLETOS_CONVENIOS. It only forms the proposed
        ' file name; the header takes NR_CONVENIO from the view queried later.
        cod_Convenio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CONVENIO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Caminho Remessa Convênio."
        Application.DoEvents()

        Dim Caminho As String
        ' Optional output folder configured for the agreement. A blank value falls back to the
        ' Remessas folder under the application directory.
        Caminho = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio, "", "")

        '=============================================================================================================================================================================================================
        Dim Serie As String = txt_NrArquivo_Remessa.Text
        ' The series typed on the form becomes the last part of the extension; blank input
        ' defaults to A.
        If Trim(Serie) = "" Then Serie = "A"
        '=============================================================================================================================================================================================================

        Dim Extensao As String
        ' The extension is the two-digit day of the server login date, then the upper-cased first
        ' letter of its month name in the current culture, then the series. Example: day 5, a
        ' month name starting with m and series A give 05MA.
        Extensao = Format(DatePart(DateInterval.Day, CDate(Dt_Servidor_Login)), "00") & Mid(MonthName(Month(Dt_Servidor_Login), False), 1, 1).ToUpper & Serie

        Banco.Title = "Arquivo Texto"
        ' The proposed name is E, the agreement number, a dot and the extension built above.
        Banco.FileName = "E" & cod_Convenio & "." & Extensao
        ' The filter shows only files with that same extension.
        Banco.Filter = "Texto (*." & Extensao & ") |*." & Extensao

        ' A configured folder is created if it is missing, so the dialog can open there.
        If Not Trim(Caminho) = "" Then
            If Not Directory.Exists(Caminho) Then Directory.CreateDirectory(Caminho)
            Banco.InitialDirectory = Caminho
        Else

            Banco.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"

        End If

        ' A cancelled dialog leaves the disk, the counter and the titles untouched.
        If Banco.ShowDialog = Windows.Forms.DialogResult.OK Then

            If Not Trim(Banco.FileName) = "" Then

                ' Scratch string reused for each 18-column agreement field.
                Dim contador As String = "0"
                ' Opening the writer with Append False creates or overwrites the file at once.
                ' Encoding.ASCII writes one byte per character and turns any non-ASCII character
                ' into a question mark, so column positions stay one byte each.
                Dim Remessa As New StreamWriter(Banco.FileName, False, System.Text.Encoding.ASCII)

                Try

                    '========================================================================================================================================================================================================
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    ' Repaints the status text before the agreement query runs.
                    Application.DoEvents()

                    With Rst_Convenio
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Agreement data: bank, wallet, species, acceptance, instructions, and the
                        ' fallback fine, interest, protest and discount values for rows that have
                        ' none of their own.
                        Str_SQL = "SELECT * " & _
                                  "FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO " & _
                                  "WHERE CD_CONVENIO = " & Convenio
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Convenio, Str_SQL)
                        Str_SQL = String.Empty

                        ' With no agreement row, the file just created is closed and deleted so no
                        ' empty remessa is left behind. The sub then exits without raising
                        ' NR_REMESSA or updating titles.
                        If .RecordCount = 0 Then

                            MsgBox("Nenhum Boleto à Gerar.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            .Close()
                            Remessa.Close()
                            File.Delete(Banco.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub

                        Else

                            ' Header line: 26 literal characters, 18 for the agreement, 2 for CV,
                            ' 30 for the name, 3 for the bank, 15 for the bank name, 6 for the
                            ' date, 294 blanks and 6 for the sequence. That is 400 columns when
                            ' the bank code has three characters.
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()

                            'Header do Arquivo de Remessa
                            'tipo do registro - sempre "0"
                            Remessa.Write("0")

                            'tipo da operação - sempre "1"
                            Remessa.Write("1")

                            'identificação por extenso do tipo de operação "REMESSA"
                            Remessa.Write("REMESSA")

                            'identifição do código do serviço - sempre 01
                            Remessa.Write("01")

                            ' identificação do tipo de serviço "COBRANCA"
                            Remessa.Write("COBRANCA       ")

                            'Código do convênio fornecido pelo Banco
                            '18 Posições
                            contador = .Fields("NR_CONVENIO").Value
                            ' PadRight appends zeros but never truncates. Example: 12345 becomes
                            ' 12345 followed by thirteen zeros. A value longer than 18 characters
                            ' would shift every later column.
                            contador = contador.PadRight(18, "0")
                            Remessa.Write(contador)

                            'sigla "CV"
                            '2 Posições
                            Remessa.Write("CV")


                            'Nome do Cedente
                            '30 Posições
                            If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                ' Branch name cut to 30 characters, or padded with spaces to 30
                                ' below.
                                Remessa.Write(Mid(.Fields("DS_FILIAL").Value, 1, 30))
                            Else
                                Remessa.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value)))
                            End If

                            'Código do Banco
                            '03 Posições
                            Remessa.Write(.Fields("NR_BANCO").Value)

                            'Nome do Banco Cobrador
                            '15 Posições
                            If .Fields("NR_BANCO").Value = "254" Then
                                ' Only bank code 254 gets a name in this field, left-aligned and
                                ' padded to 15. Every other bank gets 15 blanks.
                                Dim texto As String = "PARANABANCO"
                                Remessa.Write(String.Format("{0,-15}", texto))
                            Else
                                Remessa.Write(Space(15))
                            End If

                            'Data 
                            '06 Posições
                            Remessa.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))

                            'Branco
                            '294 Posições
                            Remessa.Write(Space(294))

                            'Nome do Registo 
                            '06 Posições
                            Remessa.Write(Format(Seq_Hd, "000000") & vbNewLine)

                            ' The header used sequence 1, so the first detail gets 000002.
                            Seq_Hd = Seq_Hd + 1

                            With Db_Remessa
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Rows are limited to the logged-in user. The ORDER BY fixes the
                                ' order of the detail lines and therefore their sequence numbers.
                                Str_SQL = "SELECT * " & _
                                          "FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                                          "WHERE CD_USUARIO = " & Codigo_Usuario & _
                                          " ORDER BY NR_DOCUMENTO, NR_PARCELA"
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Db_Remessa, Str_SQL)
                                Str_SQL = String.Empty

                                Dim Cnpj_Cedente As String

                                ' The company document comes from the first row only and is reused
                                ' for every detail, with dots, slash and dash removed. Example:
                                ' 12.345.678/0001-90 becomes 14 digits. It stays empty when there
                                ' are no rows.
                                Cnpj_Cedente = ""
                                If .RecordCount > 0 Then
                                    Cnpj_Cedente = Replace(.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                                    Cnpj_Cedente = Replace(Cnpj_Cedente, "/", "")
                                    Cnpj_Cedente = Replace(Cnpj_Cedente, "-", "")
                                End If
                                Dim Cnpj_Cliente As String = ""


                                ' With no rows the loop is skipped. The file then holds only the
                                ' header (000001) and the trailer (000002), and it is still kept
                                ' and counted.
                                If .RecordCount > 0 Then

                                    ' Each row writes exactly one line: either branch below is
                                    ' followed by the shared sacado section, which ends with the
                                    ' sequence and a line break.
                                    While Not .EOF
                                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                                        'percentual de multa do boleto
                                        If CDbl(Db_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            ' A row value wins only when it is greater than zero;
                                            ' zero or a negative value falls back to the agreement
                                            ' default. The row field must convert with CDbl,
                                            ' because that test runs first.
                                            perc_multa = Db_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                        Else
                                            perc_multa = Rst_Convenio.Fields("PR_MULTA_BOLETO").Value
                                        End If

                                        'percentual de juros posterior a data de vencimento
                                        If CDbl(Db_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            ' taxa_juros is later multiplied by VL_SALDO and
                                            ' written with no decimals as the one-day interest.
                                            ' Example: balance 200 and rate 3 give 0000000000600.
                                            taxa_juros = Db_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                        Else
                                            taxa_juros = Rst_Convenio.Fields("PR_JUROS_BOLETO").Value
                                        End If

                                        'dias posteriores a data de vencimento para gerar o protesto
                                        If CDbl(Db_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            dias_protesto = Db_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                        Else
                                            ' Written near the end of the line as the two-digit
                                            ' prazo. Example: 5 becomes 05.
                                            dias_protesto = Rst_Convenio.Fields("NR_DIAS_PROTESTO").Value
                                        End If

                                        'dias anteriores a data de vencimento para gerar o desconto
                                        If CDbl(Db_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            ' Later subtracted from the due date to give the
                                            ' discount limit date. Example: a title due on day 15
                                            ' with 5 days gives day 10 of the same month.
                                            qtd_dias_desconto = Db_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        Else
                                            qtd_dias_desconto = Rst_Convenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        End If

                                        'percentual de desconto do boleto              
                                        If CDbl(Db_Remessa.Fields("PR_DESC_BOLETO").Value) > 0 Then
                                            ' Multiplied by VL_SALDO and written with no decimals
                                            ' as the discount amount in entry lines.
                                            perc_desconto = Db_Remessa.Fields("PR_DESC_BOLETO").Value
                                        Else
                                            perc_desconto = Rst_Convenio.Fields("PR_DESC_BOLETO").Value
                                        End If

                                        ' A non-numeric day count becomes 0, so the discount limit
                                        ' date equals the due date and the later AddDays call
                                        ' still gets a number.
                                        If Not IsNumeric(qtd_dias_desconto) Then qtd_dias_desconto = "0"

                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                        Application.DoEvents()

                                        'registro detalhe
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            'tipo do registro - sempre "1"
                                            Remessa.Write("1")

                                            'identificação do tipo de inscrição do cedente
                                            '02 - CNPJ
                                            '01 - CPF
                                            If Len(Cnpj_Cedente) = 14 Then

                                                ' Exactly 14 digits counts as CNPJ (02). Anything
                                                ' else, including an 11-digit CPF or an empty value,
                                                ' is written as 01.
                                                Remessa.Write("02")

                                            Else

                                                Remessa.Write("01")

                                            End If


                                            'Número da inscrição do cedente
                                            '14 Posições
                                            Remessa.Write(Cnpj_Cedente.PadLeft(14, "0"))

                                            'Código do Convênio
                                            '18 Posições
                                            contador = "0"
                                            ' Maintenance lines carry 18 zeros instead of the
                                            ' agreement number.
                                            contador = contador.PadRight(18, "0")
                                            Remessa.Write(contador)

                                            'Cod. Movimento
                                            '2 Posições
                                            Remessa.Write("  ")


                                            'Cod. Movimento
                                            '02 Posições (20 a 21)
                                            Remessa.Write("  000000000000" & Space(11))


                                            'Nosso Número
                                            '08 Posições (44 a 51)
                                            Remessa.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000"))

                                            'Código de Parcelamento
                                            '13 Posições (52 a 64)
                                            Remessa.Write("0000000000000")

                                            'Franco
                                            '03 Posições (65 a 67)
                                            Remessa.Write(Space(3))


                                            'Uso da Empresa
                                            '21 Posições (68 a 88)
                                            Remessa.Write(Space(21))

                                            ' Código da Carteira de Cobrança
                                            '01 Posição (107)
                                            Remessa.Write(Rst_Convenio.Fields("NR_CARTEIRA").Value)
                                            ' 1 = Cobrança Simples 
                                            '3 = Cobrança Caucionada 
                                            ' 5 = Cobrança Rápida/Expressa 
                                            ' 7 = Descontada

                                            'Código de Ocorrência (108 a 109)
                                            Remessa.Write(GetCodigoOcorrencia(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, .Fields("NR_CONVENIO").Value))

                                            ' 01 = Entrada de Título
                                            ' 02 = Pedido de Baixa
                                            ' 03 = Confirmação de Entrada de Título
                                            ' 04 = Altera Título

                                            'Número do Documento
                                            '10 Posições (110 a 119)
                                            Remessa.Write("0000000000")

                                            'Data para Vencimento do Título
                                            '06 Posições (120 a 125)
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                ' The due date is sent only for a pure due-date
                                                ' change. When baixa is set, even together with the
                                                ' change flag, six zeros are written.
                                                Remessa.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            Else
                                                Remessa.Write("000000")
                                            End If

                                            'Valor Nominal do Título
                                            '13 Posições (126 a 138)
                                            If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                ' Baixa sends the installment amount and other
                                                ' maintenance sends the open balance, both in cents
                                                ' truncated by Int. Example: 150.75 becomes 15075,
                                                ' written as 0000000015075.
                                                Remessa.Write(Format(Int(.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                            Else
                                                Remessa.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            End If

                                            'Código Banco
                                            '03 Posições (139 a 141)
                                            Remessa.Write("000")

                                            'Agência Cobradora
                                            '04 Posições (142 a 145)
                                            Remessa.Write("0000")

                                            'Dígito da Agência Cobrador
                                            '01 Posições (146 a 146)
                                            Remessa.Write("0")

                                            'Espécie do Título
                                            '02 Posições (147 a 148)
                                            Remessa.Write("00")

                                            'Aceite
                                            '01 Posições (149 a 149)
                                            Remessa.Write(" ")

                                            'Data de Emissão
                                            '06 Posições (150 a 155)
                                            Remessa.Write("000000")

                                            ' Primeira Instrução de Cobrança da Carteira
                                            '02 Posições (156 a 157)
                                            Remessa.Write("00")

                                            'Segunda Instrução de Cobrança da Carteira
                                            '02 Posições (158 a 159)
                                            Remessa.Write("00")

                                            'juros de 1 dia
                                            '13 Posições (160 a 172)
                                            Remessa.Write("0000000000000")

                                            'data limite para concessao de desconto
                                            '06 Posições (173 a 178)
                                            Remessa.Write("000000")

                                            'valor do desconto
                                            '13 Posições (179 a 191)
                                            Remessa.Write("0000000000000")

                                            'valor do IOF
                                            '13 Posições (192 a 204)
                                            Remessa.Write("0000000000000")

                                            'abatimento
                                            '13 Posições (205 a 217)
                                            Remessa.Write("0000000000000")

                                        Else
                                            'tipo do registro - sempre "1"
                                            Remessa.Write("1")

                                            'identificação do tipo de inscrição do cedente
                                            '02 - CNPJ
                                            '01 - CPF
                                            If Len(Cnpj_Cedente) = 14 Then
                                                Remessa.Write("02")
                                            Else
                                                Remessa.Write("01")
                                            End If

                                            'Número da inscrição do cedente
                                            '14 Posições
                                            Remessa.Write(Cnpj_Cedente.PadLeft(14, "0"))

                                            'Código do Convênio
                                            '18 Posições
                                            contador = .Fields("NR_CONVENIO").Value
                                            ' Same 18-column padding as the header, so header and
                                            ' entry lines carry the same agreement field.
                                            contador = contador.PadRight(18, "0")
                                            Remessa.Write(contador)

                                            'Uso da Empresa Cedente
                                            '25 Posições
                                            ' 25 digitos (vide abaixo)
                                            ' 70 a 95 Identificação do Título na Empresa
                                            ' (Número do Documento + Número da Parcela - Sem os separadores)
                                            ' (Ao retornar tal número com .Fields("ERP_CONVENIO").Value Banco + Agência serão localizados)
                                            Remessa.Write("CV")
                                            ' CR, then the lançamento padded to six digits, the
                                            ' installment padded to six, and 11 blanks. With the
                                            ' CV before it, the block is 27 columns. Example:
                                            ' lançamento 4521 and installment 3 give
                                            ' CVCR004521000003 plus 11 blanks.
                                            Remessa.Write("CR" & Format(CDbl(.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "000000") & Space(11))

                                            'Nosso Número
                                            '08 Posições (44 a 51)
                                            Remessa.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000"))

                                            'Código de Parcelamento
                                            '13 Posições (52 a 64)
                                            Remessa.Write("0000000000000")

                                            'Franco
                                            '03 Posições (65 a 67)
                                            Remessa.Write(Space(3))

                                            'Uso da Empresa
                                            '21 Posições (68 a 88)
                                            Remessa.Write(Space(21))

                                            ' Código da Carteira de Cobrança
                                            '01 Posição (107)
                                            Remessa.Write(Rst_Convenio.Fields("NR_CARTEIRA").Value)
                                            ' 1 = Cobrança Simples 
                                            '3 = Cobrança Caucionada 
                                            ' 5 = Cobrança Rápida/Expressa 
                                            ' 7 = Descontada

                                            'Código de Ocorrência (108 a 109)
                                            Remessa.Write("01")
                                            ' 01 = Entrada de Título
                                            ' 02 = Pedido de Baixa
                                            ' 03 = Confirmação de Entrada de Título
                                            ' 04 = Altera Título

                                            'Número do Documento
                                            '10 Posições (110 a 119)
                                            Remessa.Write(Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "00"))

                                            'Data para Vencimento do Título
                                            '06 Posições (120 a 125)
                                            Remessa.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                            'Valor Nominal do Título
                                            '13 Posições (126 a 138)
                                            Remessa.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                            'Código Banco
                                            '03 Posições (139 a 141)
                                            Remessa.Write(Rst_Convenio.Fields("NR_BANCO").Value)

                                            'Agência Cobradora
                                            '04 Posições (142 a 145)
                                            Remessa.Write("0000")

                                            'Dígito da Agência Cobrador
                                            '01 Posições (146 a 146)
                                            Remessa.Write("0")

                                            'Espécie do Título
                                            '02 Posições (147 a 148)
                                            Remessa.Write(Format(CDbl(Rst_Convenio.Fields("CD_ESPECIE").Value), "00"))

                                            'Aceite
                                            '01 Posições (149 a 149)
                                            Remessa.Write(Rst_Convenio.Fields("DS_ACEITE").Value)

                                            'Data de Emissão
                                            '06 Posições (150 a 155)
                                            Remessa.Write(Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                            ' Primeira Instrução de Cobrança da Carteira
                                            '02 Posições (156 a 157)
                                            If IsNumeric(Rst_Convenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                                ' A numeric instruction code is zero-padded to two
                                                ' digits. Null or text falls back to 00, since
                                                ' IsNumeric rejects both.
                                                Remessa.Write(Format(CDbl(Rst_Convenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                            Else
                                                Remessa.Write("00")
                                            End If

                                            'Segunda Instrução de Cobrança da Carteira
                                            '02 Posições (158 a 159)
                                            If IsNumeric(Rst_Convenio.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                                ' Same two-digit rule for the second instruction.
                                                Remessa.Write(Format(CDbl(Rst_Convenio.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                            Else
                                                Remessa.Write("00")
                                            End If

                                            'juros de 1 dia
                                            '13 Posições (160 a 172)
                                            Remessa.Write(Format(.Fields("VL_SALDO").Value * CDbl(taxa_juros), "0000000000000"))

                                            'data limite para concessao de desconto
                                            '06 Posições (173 a 178)
                                            Remessa.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value).AddDays(qtd_dias_desconto * (-1)), "ddMMyy"))

                                            'valor do desconto
                                            Remessa.Write(Format(.Fields("VL_SALDO").Value * CDbl(perc_desconto), "0000000000000"))

                                            '13 Posições (IOF)
                                            Remessa.Write("0000000000000")
                                            '13 Posições (ABATIMENTO)
                                            Remessa.Write("0000000000000")

                                        End If


                                        ' The client document is stripped the same way as the
                                        ' company's; its length below decides CPF or CNPJ.
                                        Cnpj_Cliente = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        Cnpj_Cliente = Replace(Cnpj_Cliente, "/", "")
                                        Cnpj_Cliente = Replace(Cnpj_Cliente, "-", "")
                                        ' Reset per row. Bairro is assigned only when a source
                                        ' field is non-null, so without the reset a previous
                                        ' sacado's value would be written.
                                        Endereco = ""
                                        Bairro = ""

                                        '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                                        'endereço do sacado
                                        '40 Posições - 41 43 53 83 123 -- Os espaços devem ficar com brancos
                                        If Not IsDBNull(Db_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            'ENDEREÇO / NUMERO / LETRA / COMPLEMENTO
                                            ' limita em 40 no final

                                            If Not IsDBNull(Db_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                ' The billing address is used whenever its street is
                                                ' present. Number, letter and complement are
                                                ' appended with single spaces. Example: street RUA
                                                ' A, number 120 and letter B give RUA A 120 B. The
                                                ' neighborhood here comes only from the billing
                                                ' field, with no fallback to the registration one.
                                                Endereco = RemoveAcentos(Db_Remessa.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & Db_Remessa.Fields("NR_NUMERO_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_LETRA_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & Db_Remessa.Fields("DS_LETRA_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & RemoveAcentos(Db_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                Bairro = RemoveAcentos(Db_Remessa.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                            End If


                                        Else
                                            'ENDEREÇO / NUMERO / LETRA / COMPLEMENTO
                                            ' limita em 40 no final

                                            If Not IsDBNull(Db_Remessa.Fields("DS_ENDERECO").Value) Then
                                                ' The registration address is built the same way
                                                ' when there is no billing street.
                                                Endereco = RemoveAcentos(Db_Remessa.Fields("DS_ENDERECO").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("NR_NUMERO").Value) Then
                                                Endereco = Endereco & " " & Db_Remessa.Fields("NR_NUMERO").Value
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_LETRA").Value) Then
                                                Endereco = Endereco & " " & Db_Remessa.Fields("DS_LETRA").Value
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_COMPLEMENTO").Value) Then
                                                Endereco = Endereco & " " & RemoveAcentos(Db_Remessa.Fields("DS_COMPLEMENTO").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(Db_Remessa.Fields("DS_BAIRRO").Value) Then
                                                Bairro = RemoveAcentos(Db_Remessa.Fields("DS_BAIRRO").Value.ToString.Trim)
                                            End If

                                        End If

                                        ' Trim drops any leading space left when the street was
                                        ' absent, then the text is cut to 40 characters for the
                                        ' 40-column field.
                                        Endereco = Microsoft.VisualBasic.Left(Trim(Endereco), 40)

                                        ' City, CEP and state switch to the billing set only when
                                        ' both billing city and billing CEP are non-null. This
                                        ' test is separate from the street test above, so one line
                                        ' can combine a billing street with the registration city.
                                        If Not IsDBNull(Db_Remessa.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Db_Remessa.Fields("NR_CEP_COBRANCA").Value) Then
                                            ' The CEP keeps only what remains after removing dash
                                            ' and dot. Example: 12.345-678 becomes 12345678. It is
                                            ' written without padding, so it must have 8 digits to
                                            ' keep later columns aligned.
                                            CEP = Replace(Trim(Db_Remessa.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                            CEP = Replace(CEP, ".", "")
                                            ' City cut to 15 characters here and padded to 15 when
                                            ' written.
                                            Cidade = Microsoft.VisualBasic.Left(Trim(Db_Remessa.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                            Estado = Db_Remessa.Fields("DS_UF_COBRANCA").Value.ToString
                                        Else
                                            CEP = Replace(Trim(Db_Remessa.Fields("NR_CEP").Value), "-", "")
                                            CEP = Replace(CEP, ".", "")
                                            Cidade = Microsoft.VisualBasic.Left(Trim(Db_Remessa.Fields("DS_CIDADE").Value), 15)
                                            ' The registration state is taken as stored and padded
                                            ' to two columns when written.
                                            Estado = Db_Remessa.Fields("DS_UF").Value
                                        End If

                                        'identificação do tipo de inscrição do sacado
                                        '02 - CNPJ
                                        '01 - CPF
                                        If Len(Cnpj_Cliente) = 14 Then
                                            Remessa.Write("02")
                                        Else
                                            Remessa.Write("01")
                                        End If
                                        'número da inscrição do sacado
                                        '14 Posições - Número do CNPJ ou no caso do CPF, 03 zeros à esquerda.
                                        Cnpj_Cliente = Cnpj_Cliente.PadLeft(14, "0")
                                        ' An 11-digit CPF gets three leading zeros to fill the 14
                                        ' columns.
                                        Remessa.Write(Cnpj_Cliente)

                                        'Nome
                                        '30 Posições
                                        If Len(Db_Remessa.Fields("DS_ENTIDADE").Value) > 30 Then
                                            ' Sacado name cut or padded to exactly 30 columns.
                                            Remessa.Write(Mid(Db_Remessa.Fields("DS_ENTIDADE").Value, 1, 30))
                                        Else
                                            Remessa.Write(Db_Remessa.Fields("DS_ENTIDADE").Value & Space(30 - Len(Db_Remessa.Fields("DS_ENTIDADE").Value)))
                                        End If

                                        'Branco
                                        '10 Posições
                                        Remessa.Write(Space(10))

                                        'Endereço
                                        '40 Posições
                                        Remessa.Write(String.Format("{0,-40}", Mid(Endereco, 1, 40)))

                                        'Bairro
                                        '12 Posições
                                        Remessa.Write(String.Format("{0,-12}", Mid(Bairro, 1, 12)))

                                        'CEP
                                        '08 Posições
                                        Remessa.Write(CEP)

                                        'Cidade
                                        '15 Posições
                                        Remessa.Write(Cidade & Space(15 - Len(Cidade)))

                                        'Estado
                                        '02 Posições
                                        Remessa.Write(String.Format("{0,-2}", Estado))

                                        'Nome do Sacador
                                        '30 Posições
                                        If IsNumeric(Db_Remessa.Fields("CD_AVALISTA").Value) Then
                                            ' A sacador name is written only when CD_AVALISTA is
                                            ' numeric; null or text gives 30 blanks.
                                            Remessa.Write(String.Format("{0,-30}", Mid(Db_Remessa.Fields("DS_AVALISTA").Value, 1, 30)))
                                        Else
                                            Remessa.Write(Space(30))
                                        End If

                                        'Branco
                                        '04 Posições
                                        Remessa.Write(Space(4))

                                        'Data da Mora
                                        '06 Posições
                                        Remessa.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                        'Prazo
                                        '02 Posições
                                        Remessa.Write(Format(CDbl(dias_protesto), "00"))

                                        'Seq Det
                                        Remessa.Write("1")

                                        'Nome do Registo 
                                        '06 Posições
                                        Remessa.Write(Format(Seq_Hd, "000000") & vbNewLine)

                                        ' After the loop this holds the trailer's number. Example:
                                        ' three details use 000002 to 000004 and the trailer gets
                                        ' 000005. The trailer is 1 + 393 + 6 = 400 columns.
                                        Seq_Hd = Seq_Hd + 1

                                        ' Advances to the next boleto; the loop ends at EOF.
                                        .MoveNext()
                                    End While

                                    .Close()
                                    Db_Remessa = Nothing


                                End If

                            End With

                            'Registro Trailler
                            'tipo do registro - sempre "9"
                            Remessa.Write("9")

                            'Uso do Banco
                            '393 Posições
                            Remessa.Write(Space(393))

                            'Nome do Registo 
                            '06 Posições
                            Remessa.Write(Format(Seq_Hd, "000000") & vbNewLine)

                        End If

                        ' Agreement recordset closed on the normal path. The trailer has already
                        ' been written inside the Else above.
                        .Close()
                        Rst_Convenio = Nothing

                    End With

                    ' Closing flushes the buffered writer, so the file is complete on disk before
                    ' the counter is updated and success is reported.
                    Remessa.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    'Atualiza Valor de Remessa Convênio
                    With CnBanco
                        ' Raises the agreement's remessa counter by one for each generated file.
                        ' If this statement throws, the Catch below runs, and the completed file
                        ' stays in place without the increment.
                        .Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS " & _
                                 "SET NR_REMESSA = NR_REMESSA + 1 " & _
                                 "WHERE CD_CONVENIO = " & Convenio)
                    End With

                    ' Reached only after the file and the counter update succeed; an exception at
                    ' any earlier step jumps to the Catch and skips it.
                    Me.Atualiza_Titulos_Gerados()

                    ' Success is reported only after the file, the counter and the title update
                    ' have all finished.
                    MsgBox("Arquivo Gerado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception
                    ' On any error the writer is closed, which releases the file. Unlike the
                    ' no-agreement case, a partly written file is not deleted. The message and the
                    ' method name go to Trata_Erros.
                    Remessa.Close()
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try

            End If

        End If

    End Sub

#End Region
#End Region

#End Region

End Class
