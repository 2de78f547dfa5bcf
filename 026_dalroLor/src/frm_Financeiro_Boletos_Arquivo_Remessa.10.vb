' Builds a fixed-width bank remittance file of collection slips from the titles staged for the
' current user, and writes it to a path the user picks in a save dialog. The convenio row supplies
' the company, agency and account fields for the file header and lot header. Each staged title
' then adds a P segment, a Q segment and, when a fine applies, an R segment. Lot and file trailers
' close the file, using two running counters kept while the records are written. Only after the
' file is closed does the code increment the convenio's remittance number and call
' Atualiza_Titulos_Gerados, so a failed run changes neither.
Imports System.IO
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes records strictly in file order: file header, lot header, per-title segments, lot
    ''' trailer, file trailer. Each Write appends one fixed-width field at the position named in the
    ''' POSICAO comments, and vbNewLine ends a record. The trailers depend on the counters below, so
    ''' any record added or removed must also update those counters.
    ''' </summary>
    Private Sub GerarArquivoCresol240()
        Dim rst_Convenio As New ADODB.Recordset
        Dim Sql As String
        Dim rst_Titulos As New ADODB.Recordset
        Dim rst_Filial As New ADODB.Recordset
        Dim dlg_Arquivo_Texto As New SaveFileDialog
        ' Counts title detail blocks; it goes up once per title, after its P segment is written.
        Dim NumeroGeradoBoleto As Integer = 0
        ' Running total of title amounts in cents: each title adds Int(amount × 100), so 10.50
        ' adds 1050.
        Dim vl_AccumulatedAmount As Integer = 0
        Dim vl_valor_juros As String = ""
        Dim vl_valor_multa As String = ""
        Dim vl_dias_protesto As String = ""
        Dim vl_qtd_dias_desconto As String = ""
        Dim vgData As String
        ' Sequence number inside lot 0001. The lot header sets it to 1, and each P, Q and R
        ' segment writes the current value and then adds one. The lot trailer uses it as the
        ' record count of the lot.
        Dim vl_Contador_Lote As Integer = 0
        ' Number of lots in the file. Only one lot header is written, so this reaches 1 and is
        ' written in the file trailer.
        Dim vl_Quantidade_Lotes As Integer = 0
        ' Counts every record in the file, headers and trailers included, for the file trailer's
        ' record total.
        Dim vl_Contador_Registros As Integer = 0
        Dim vl_rua As String = ""
        Dim vl_bairro As String = ""
        Dim vl_cep As String = ""
        Dim vl_cidade As String = ""
        Dim vl_estado As String = ""
        Dim vl_nome As String = ""
        ' Converts the convenio text box to a number. This runs before the Try, so text that is
        ' not numeric raises an error that the Catch below never sees.
        Dim vl_cd_empresa As Long = txt_Convenio.Text
        ' Holds the discount amount of the current title, rounded to cents before it is formatted.
        Dim vl_ValorDesconto As Double = 0
        ' Connection object that is handed to the boleto helper. In this method the helper is used
        ' only to compute the check digit of the nosso número.
        Dim vlConexao As jalneMex.Conexao = conexaoBoleto()
        Dim vlObjBoleto As New jalneMex.Boleto(vlConexao)
        ' Optional remittance folder read from the convenio table. It takes priority over the
        ' application's Remessas folder as the dialog's starting directory.
        Dim vgCaminhoRemessa As String

        '-----------------------------
        'Cria Pasta Remessas
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")

        '-----------------------------

        With dlg_Arquivo_Texto
            ' The dialog suggests a generated file name and filters for .REM files. The user can
            ' still change both, and the file is written wherever they confirm.
            .Title = "Arquivo Texto"
            '----------------------------------------------------------------------------------------------------
            .FileName = GerarNomeArquivoCresol(Me.txt_Convenio.Text)
            '----------------------------------------------------------------------------------------------------
            .Filter = "Texto (*.REM) |*.REM"
            ' The convenio is looked up by the form's Cd_Convenio member here. The queries below
            ' use the text-box value instead.
            vgCaminhoRemessa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.Cd_Convenio, "", "")
            ' A configured folder that does not exist yet is created first, so the dialog can open
            ' in it.
            If Trim(vgCaminhoRemessa) <> "" Then
                If Not Directory.Exists(vgCaminhoRemessa) Then Directory.CreateDirectory(vgCaminhoRemessa)
                .InitialDirectory = vgCaminhoRemessa
            Else
                ' With no configured folder, the Remessas folder created at the top of the method
                ' is the fallback.
                .InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"

            End If

        End With
        ' Cancelling the dialog ends the method without creating a file or touching the database.
        If dlg_Arquivo_Texto.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Trim(dlg_Arquivo_Texto.FileName) <> "" Then
                ' False means overwrite: any existing file at the chosen path is truncated. ASCII
                ' encoding replaces any non-ASCII character with '?', which is why names and
                ' addresses pass through RemoveAcentos before they are written.
                Dim stwArquivo As New StreamWriter(dlg_Arquivo_Texto.FileName, False, System.Text.Encoding.ASCII)
                Try
                    ' DoEvents lets the main form repaint the status label before the database
                    ' work blocks the UI thread.
                    With My.Forms.frm_Principal
                        .st_Status.Text = "Aguarde... Pesquisando Convênio."
                        Application.DoEvents()
                    End With
                    'Preenchendo o RecordSet com Query sobre Tabela Entidades
                    With rst_Convenio
                        ' A client-side cursor makes RecordCount reliable. The check below depends
                        ' on that to tell whether the convenio exists.
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The filter takes the numeric convenio code taken from the text box.
                        Sql = String.Format("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", vl_cd_empresa)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Convenio, Sql)
                        ' If the convenio is not found, the writer is closed before exiting. The
                        ' chosen file is left on disk empty, and no counters, remittance number or
                        ' title updates are applied.
                        If .RecordCount = 0 Then
                            .Close()
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            stwArquivo.Close()
                            Exit Sub
                        Else

                            ' From here on every record reads the convenio fields through the
                            ' enclosing With, so the recordset must stay open until the trailers
                            ' are written.
                            With My.Forms.frm_Principal
                                .st_Status.Text = "Aguarde... Exportando Cabeçalho."
                                Application.DoEvents()
                            End With

                            'Preenchendo o RecordSet com a Query que busca os Títulos
                            Dim RegexObj As New System.Text.RegularExpressions.Regex("[^0-9]+")
                            ' Server date and time are used for the generation date and time in
                            ' the file header, so the file does not depend on the workstation
                            ' clock.
                            Dim vgData_Servidor As Date = Busca_DataHora_Servidor(4)
                            ' Punctuation is stripped from the branch CPF/CNPJ, so its length can
                            ' choose the registration type: 14 digits counts as CNPJ.
                            Dim vgCNPJ_Filial As String = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(.Fields("NR_CPFCNPJ_FILIAL").Value.ToString())
                            '----------------HEADER --> ARQUIVO
                            'POSICAO[001,003] - CODIGO DO BANCO NA COMPENSACAO
                            stwArquivo.Write("133")
                            'POSICAO[004,007] - LOTE DE SERVICO, usar 0000
                            stwArquivo.Write("0000")
                            'POSICAO[008,008] - TIPO DO REGISTRO
                            stwArquivo.Write("0")
                            'POSICAO[009,017] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(9))
                            'POSICAO[018,018] - Tipo de Inscrição da Empresa 1=cpf 2=cnpj
                            If Len(vgCNPJ_Filial) = 14 Then
                                ' A 14-digit document gives type 2. Any other length, such as an
                                ' 11-digit CPF, falls to type 1.
                                stwArquivo.Write("2")
                            Else
                                ' Also reached when the stored document is empty, since its length
                                ' is then 0.
                                stwArquivo.Write("1")
                            End If
                            'POSICAO[019,032] - Nr CPF/CNPJ da empresa
                            stwArquivo.Write(vgCNPJ_Filial.PadLeft(14, "0"))
                            'POSICAO[033,052] - USO EXCLUSIVO - CHAVE REDE
                            Dim vlNrConvenio As String = retornarValorConsulta(Of String)(
                                $"SELECT NR_CONVENIO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {vl_cd_empresa}", "", False)
                            ' The agreement number is cut to its first 20 characters and
                            ' left-padded with zeros. "12345" becomes fifteen zeros followed by
                            ' 12345.
                            If vlNrConvenio <> "" Then
                                ' Truncating before padding keeps the field at exactly 20
                                ' characters however long the stored value is.
                                stwArquivo.Write(vlNrConvenio.Substring(0, Math.Min(20, vlNrConvenio.Length)).PadLeft(20, "0"))
                            Else
                                ' With no agreement number, the 20 positions are kept as blanks,
                                ' so the fields that follow stay in their columns.
                                stwArquivo.Write("                    ")
                            End If
                            'POSICAO[053,057] - Nr da agencia onde esta o convenio com o banco
                            stwArquivo.Write(.Fields("NR_AGENCIA").Value.ToString().PadLeft(5, "0"))
                            '1 Campo de DV
                            stwArquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            '2 Nr Conta Empresa
                            stwArquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString().PadLeft(12, "0"))
                            '3 Nr DV da Conta Empresa
                            stwArquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                            'POSICAO[072,072] - Branco
                            stwArquivo.Write(" ")
                            'POSICAO[073,102] - Nome da Empresa
                            Dim vgDS_FILIAL As String = RemoveAcentos(.Fields("DS_FILIAL").Value.ToString())
                            ' The company name is cut to 30 characters and padded with spaces. A
                            ' 10-character name gets 20 trailing spaces, and a 45-character name
                            ' loses its last 15.
                            stwArquivo.Write(vgDS_FILIAL.Substring(0, Math.Min(30, vgDS_FILIAL.Length)).PadRight(30, " "))
                            'POSICAO[103,132] - NOME DO BANCO
                            stwArquivo.Write("CRESOL CONFEDERACAO".PadRight(30, " "))
                            'POSICAO[133,142] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(10))

                            '-------------------Fim HEADER --> ARQUIVO
                            'POSICAO [143,143] - CODIGO DE REMESSA
                            stwArquivo.Write("1")
                            'POSICAO[144,151] - DATA DE GERACAO DO ARQUIVO
                            stwArquivo.Write(vgData_Servidor.ToString("ddMMyyyy"))
                            'POSICAO[152,157] - HORA DE GERACAO DO ARQUIVO
                            stwArquivo.Write(vgData_Servidor.ToString("HHmmss"))
                            'POSICAO[158,163] - NR SEQUENCIAL DO ARQUIVO
                            stwArquivo.Write("000000")
                            'POSICAO[164,166] - VERSÃO DO LAYOUT DO ARQUIVO
                            stwArquivo.Write("084")
                            'POSICAO[167,171] - DENSIDADE DE GRAVACAO DO ARQUIVO
                            stwArquivo.Write("00000")
                            'POSICAO[172,191] - RESERVADO PARA USO FUTURO
                            stwArquivo.Write(Space(20))
                            'POSICAO[192,211] - RESERVADO PARA USO FUTURO
                            stwArquivo.Write(Space(20))
                            'POSICAO[212,240] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(29) & vbNewLine)
                            ' The file header is the first record counted toward the file
                            ' trailer's total.
                            vl_Contador_Registros += 1

                            '----------------Nova linha - Header de Lote---------------------
                            'POSICAO[001,003] - CODIGO DO BANCO NA COMPENSACAO
                            stwArquivo.Write("133")
                            'POSICAO[004,007] - LOTE DE SERVICO
                            stwArquivo.Write("0001")
                            'POSICAO[008,008] - TIPO DO REGISTRO
                            stwArquivo.Write("1")
                            'POSICAO[009,009] - Tipo Operacao
                            stwArquivo.Write("R")
                            'POSICAO[010,011] - TIPO DE SERVICO, 01 - COBRANCA
                            stwArquivo.Write("01")
                            'POSICAO[012,013] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(2))
                            'POSICAO[014,016] - LAYOUT
                            stwArquivo.Write("042")
                            'POSICAO[017,017] - BRANCO / RESERVADO USO FUTURO
                            stwArquivo.Write(Space(1))

                            ' Moves the lot sequence to 1 before any detail is written. The first
                            ' P segment therefore carries 00001.
                            vl_Contador_Lote += 1
                            'POSICAO[018,018] - TIPO DE INSCRICAO 1 CPF 2 CNPJ
                            If Len(vgCNPJ_Filial) = 14 Then
                                ' Same CPF/CNPJ rule as in the file header, applied to the same
                                ' stripped branch document.
                                stwArquivo.Write("2")
                            Else
                                ' Also covers an empty or short document, which falls to type 1.
                                stwArquivo.Write("1")
                            End If
                            'POSICAO[019,033] - NRO DE INSCRICAO
                            stwArquivo.Write(vgCNPJ_Filial.PadLeft(15, "0"))
                            '1 Nr Conta Empresa
                            If .Fields("NR_CONTACORRENTE").Value.ToString() <> "" Then
                                ' This lot-header account field is 20 digits wide, unlike the
                                ' 12-digit account written further on. An empty account becomes
                                ' twenty zeros.
                                stwArquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString().PadLeft(20, "0"))
                            Else
                                ' Keeps the 20-position width when the convenio has no account
                                ' number.
                                stwArquivo.Write("00000000000000000000")
                            End If
                            'POSICAO[053,057] - Nr da agencia onde esta o convenio com o banco
                            stwArquivo.Write(.Fields("NR_AGENCIA").Value.ToString().PadLeft(5, "0"))
                            '1 Campo de DV
                            stwArquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            '2 Nr Conta Empresa
                            stwArquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString().PadLeft(12, "0"))
                            '1 Nr DV da Conta Empresa
                            stwArquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                            '1 Campo com Branco
                            stwArquivo.Write(" ")
                            'POSICAO[073,102] - NOME DA EMPRESA
                            stwArquivo.Write(vgDS_FILIAL.Substring(0, Math.Min(30, vgDS_FILIAL.Length)).PadRight(30, " "))
                            'POSICAO[103,142] - FINALIDADE DO LANCAMENTO
                            stwArquivo.Write(Space(40))
                            'POSICAO[143,182] - RESERVADO PARA USO FUTURO
                            stwArquivo.Write(Space(40))
                            'POSICAO[183,190] - DATA DE CREDITO DO LANCAMENTO
                            stwArquivo.Write("00000000")
                            'POSICAO[191,198] - DATA DE CREDITO DO LANCAMENTO
                            stwArquivo.Write("00000000")
                            'POSICAO[199,206] - DATA DE CREDITO DO LANCAMENTO
                            stwArquivo.Write("00000000")
                            'POSICAO[207,240] - RESERVADO PARA USO FUTURO
                            stwArquivo.Write(Space(33) & vbNewLine)
                            ' The lot header counts toward the file total, which reaches 2 before
                            ' any title is written.
                            vl_Contador_Registros += 1

                            ' The single lot is recorded here for the file trailer.
                            vl_Quantidade_Lotes += 1

                            '----------------------------------------------------------------------------------------------------------
                            'Busca dos títulos fora do loop, para evitar execução a cada parcela

                            With rst_Titulos
                                ' Titles come from a staging table keyed by the current user, so
                                ' each user exports only the titles they staged. The query runs
                                ' once, outside the loop.
                                .ActiveConnection = CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                ' Codigo_Usuario is the session user code, and it is the only
                                ' filter on the staging rows.
                                Sql = String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Codigo_Usuario)
                                ' A client cursor again, so RecordCount below can decide whether
                                ' any detail records exist.
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Titulos, Sql)
                            End With

                            ' Reused for each title's payer CPF/CNPJ once formatting is stripped.
                            ' It is reassigned on every pass of the loop.
                            Dim vlEntidadeCPF As String = ""

                            With rst_Titulos
                                ' With no staged titles, the else branch only closes the
                                ' recordset. The file still gets headers and both trailers, with
                                ' zero details.
                                If .RecordCount > 0 Then
                                    ' Kept as strings, so they can be padded straight into the P
                                    ' segment. The integer 0 turns into "0".
                                    Dim vgNossoNro As String = 0
                                    ' Check digit of the nosso número; it stays "0" when the
                                    ' convenio does not generate numbers.
                                    Dim vgDVNossoNro As String = 0

                                    ' One pass per staged title. All per-title settings are
                                    ' computed again at the top of each pass, so no value carries
                                    ' over from the previous title.
                                    While Not .EOF

                                        'Valor de multa e de juros informados no boleto

                                        If CDbl(.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            ' A title-level fine rate above zero overrides the
                                            ' convenio default. A null in this field fails the
                                            ' CDbl conversion and lands in the Catch.
                                            vl_valor_multa = .Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                        Else
                                            ' Falls back to the convenio's fine rate when the
                                            ' title has none or has zero.
                                            vl_valor_multa = CStr(rst_Convenio.Fields("PR_MULTA_BOLETO").Value)
                                        End If

                                        ' The "Standard" format gives two decimals with group
                                        ' separators, following the current culture; a rate of 2
                                        ' becomes "2.00" or "2,00".
                                        vl_valor_multa = Format(CDbl(vl_valor_multa), "Standard")

                                        ' Interest follows the same rule: the title value wins
                                        ' when above zero, otherwise the convenio value is used.
                                        If CDbl(.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            vl_valor_juros = .Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                        Else
                                            ' Kept as a string. The comparisons with 0 further on
                                            ' rely on VB's implicit numeric conversion of it.
                                            vl_valor_juros = CStr(rst_Convenio.Fields("PR_JUROS_BOLETO").Value)
                                        End If

                                        ' Protest days come from the title when above zero,
                                        ' otherwise from the convenio.
                                        If CDbl(.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            ' The value can be replaced just below when the title
                                            ' is flagged for negative credit listing.
                                            vl_dias_protesto = .Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                        Else
                                            ' Convenio default protest days; the P segment later
                                            ' writes this as two digits.
                                            vl_dias_protesto = CStr(rst_Convenio.Fields("NR_DIAS_PROTESTO").Value)
                                        End If

                                        ' A title flagged for negative listing takes its
                                        ' NR_DIAS_NEGATIVAR as the day count, but only when that
                                        ' value is present and above zero. Otherwise the protest
                                        ' days chosen above remain.
                                        If Not IsDBNull(.Fields("X_NEGATIVADO").Value) AndAlso .Fields("X_NEGATIVADO").Value Then
                                            ' A null or zero listing day count leaves the protest
                                            ' day count unchanged.
                                            If Not IsDBNull(.Fields("NR_DIAS_NEGATIVAR").Value) AndAlso CInt(.Fields("NR_DIAS_NEGATIVAR").Value) > 0 Then
                                                ' This day count is written as the two-digit
                                                ' protest-days field of the P segment.
                                                vl_dias_protesto = .Fields("NR_DIAS_NEGATIVAR").Value
                                            End If
                                        End If


                                        ' Discount days come from the title when above zero,
                                        ' otherwise from the convenio. They are later subtracted
                                        ' from the due date to get the discount deadline.
                                        If CDbl(.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            vl_qtd_dias_desconto = .Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        Else
                                            ' Convenio default discount days, which ToInteger
                                            ' later turns into a number with 0 as its fallback.
                                            vl_qtd_dias_desconto = CStr(rst_Convenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value)
                                        End If

                                        'POSICAO[048,052] - COMPLEMENTO DE NOSSO NRO

                                        If rst_Convenio.Fields("NR_CARTEIRA").Value = "3" Then
                                            Dim vlContrato As String = rst_Convenio.Fields("NR_CONTRATO_CAUCAO").Value.ToString().Substring(0, Math.Min(10, rst_Convenio.Fields("NR_CONTRATO_CAUCAO").Value.ToString().Length)).PadLeft(10, "0")
                                        Else
                                            Dim Free As String = "".PadLeft(10, "0")
                                        End If

                                        ' The status text shows the document number padded to 8
                                        ' digits, so 123 appears as 00000123. No DoEvents follows,
                                        ' so the label may not repaint while the loop runs.
                                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                                        'ARQUIVO DETALHE


                                        '----------------Nova linha - Detalhe--> Adicionar + 1 para cada X titulos ---------------------
                                        'POSICAO[001,003] - CODIGO DO BANCO NA COMPENSACAO
                                        stwArquivo.Write("133")
                                        'POSICAO[004,007] - LOTE DE SERVICO, usar 0001
                                        stwArquivo.Write("0001")
                                        'POSICAO[008,008] - TIPO DO REGISTRO
                                        stwArquivo.Write("3")
                                        'POSICAO[009,013] - NR. SEQUENCIAL DO REGISTRO DE 00001 ATÉ 99999
                                        stwArquivo.Write(vl_Contador_Lote.ToString.PadLeft(5, "0"))
                                        'POSICAO[014,014] - SEGMENTO P
                                        stwArquivo.Write("P")
                                        'POSICAO[015,015] - BRANCO
                                        stwArquivo.Write(Space(1))

                                        'POSICAO[016,017] - CODIGO DE MOVIMENTO
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                            ' The movement code is chosen in priority order: a
                                            ' write-off flag picks the write-off command, an
                                            ' alteration flag picks the due-date change command,
                                            ' and otherwise the title's normal command is used.
                                            ' Each is zero-padded to 2 digits.
                                            stwArquivo.Write(.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"))
                                        ElseIf .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True Then
                                            ' Reached only when the write-off flag is not "1".
                                            stwArquivo.Write(.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"))
                                        Else
                                            ' The default command for new titles, taken per title
                                            ' from the staging row.
                                            stwArquivo.Write(.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))
                                        End If

                                        'POSICAO[018,022] - AGENCIA DE VINCULO COM A CONTA DA EMPRESA
                                        stwArquivo.Write(rst_Convenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
                                        'POSICAO[023,023] - AGENCIA DIGITO VERIFICADOR
                                        stwArquivo.Write(rst_Convenio.Fields("NR_AGENCIA_DV").Value)
                                        'POSICAO[024,035] - CONTA COBRANCA
                                        stwArquivo.Write(rst_Convenio.Fields("NR_CONTACORRENTE").Value.ToString().PadLeft(12, "0"))
                                        'POSICAO[036,036] - DIGITO VERIFICADOR DA CONTA
                                        stwArquivo.Write(rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value)
                                        'POSICAO[037,037] - BRANCO
                                        stwArquivo.Write(Space(1))

                                        'POSICAO[038,040] - CODIGO DA CARTEIRA
                                        stwArquivo.Write("000")
                                        'POSICAO[041,045] - USO EXCLUSIVO VAN
                                        stwArquivo.Write("00000")

                                        '-----------------------NOVO------------------------
                                        'POSICAO[046,055] - NOSSO NUMERO
                                        If rst_Convenio.Fields("X_GERANOSSONUMERO").Value = False Then
                                            ' When the convenio does not generate the nosso
                                            ' número, both the number and its check digit are
                                            ' written as zeros.
                                            vgNossoNro = 0
                                            ' Written as a single "0" in the check-digit position.
                                            vgDVNossoNro = 0
                                        Else
                                            ' Otherwise the title's stored nosso número is used,
                                            ' and its check digit is computed next.
                                            vgNossoNro = .Fields("NR_NOSSO_NUMERO").Value
                                            ' The check digit is computed over a 13-character
                                            ' string: the 2-digit carteira and the 11-digit nosso
                                            ' número. Carteira 1 and number 456 give
                                            ' "0100000000456".
                                            vgDVNossoNro = vlObjBoleto.CN_DV(Format(CDbl(rst_Convenio.Fields("NR_CARTEIRA").Value), "00") & Format(CDbl(vgNossoNro), "00000000000"), "133", False, 13)
                                        End If

                                        ' Loads the convenio entity matching the text box only to
                                        ' read whether the bank prints the slip. If there is no
                                        ' match, FirstOrDefault returns Nothing and reading its
                                        ' property raises into the Catch.
                                        Dim vlConvenio As Mivorio.Empresarial.BD.Tabelas.Finaceiro.BoletoConvenio = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Finaceiro.BoletoConvenio)(Function(x) x.Codigo = txt_Convenio.Text).FirstOrDefault()

                                        'POSICAO[056,066] - NOSSO NUMERO
                                        stwArquivo.Write(vgNossoNro.PadLeft(11, "0"))
                                        'POSICAO[067,067] - DIGITO VERIFICADOR DO NOSSO NUMERO
                                        stwArquivo.Write(vgDVNossoNro)
                                        'POSICAO[068,068] - Tipo de formulário
                                        stwArquivo.Write("0")
                                        'POSICAO[069,069] - CARACTERISTICA DA COBRANCA
                                        stwArquivo.Write("0")
                                        'POSICAO[070,070] - FORMA DE CADASTRAMENTO PARA TITULOS COM DEBITO AUTOMATICO
                                        stwArquivo.Write("0")
                                        'POSICAO[071,071] - CODIGO DA IMPRESSAO A CARGO DO BANCO 1 IMPRIME 2 NAO IMPRIME
                                        stwArquivo.Write(If(vlConvenio.BoolBancoEmiteBoleto, "1", "2"))
                                        'POSICAO[072,072] - BRANCO
                                        stwArquivo.Write(" ")

                                        ' Holds the amount that the fine and interest calculations
                                        ' use in the occurrence branch. It is the installment
                                        ' value for write-offs and the balance for due-date
                                        ' changes.
                                        Dim vl_ValorTitulo As Decimal
                                        ' Write-off and due-date-change titles take this
                                        ' occurrence branch. Every other title goes to the
                                        ' registration branch, which writes the document number,
                                        ' due date and balance.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            'POSICAO[073,075] - USO EXCLUSIVO FEBRABAN/CNAB, BRANCOS
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            'POSICAO[078,085] - DATA DE VENCIMENTO DO TITULO
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                ' Only a due-date change without a write-off sends
                                                ' the new due date. A write-off sends eight zeros.
                                                stwArquivo.Write(CDate(.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                            Else
                                                ' Eight zeros keep the date field's width when no
                                                ' date applies.
                                                stwArquivo.Write("00000000")
                                            End If

                                            'POSICAO[086,100] - VALOR NOMINAL DO TITULO
                                            If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                ' Amounts go in cents with no decimal point:
                                                ' Int(10.5 × 100) is 1050, padded to 15 digits. Int
                                                ' drops any fraction of a cent.
                                                stwArquivo.Write((Int((.Fields("VL_PARCELA").Value) * 100)).ToString.PadLeft(15, "0"))
                                                ' A write-off reports the full installment value.
                                                vl_ValorTitulo = .Fields("VL_PARCELA").Value
                                            Else
                                                ' A due-date change reports the current balance
                                                ' instead.
                                                stwArquivo.Write((Int((.Fields("VL_SALDO").Value) * 100)).ToString.PadLeft(15, "0"))
                                                ' The base used by the fine and interest
                                                ' calculations below for this branch.
                                                vl_ValorTitulo = .Fields("VL_SALDO").Value
                                            End If

                                            ' Adds the same cent amount that was just written to
                                            ' the running total.
                                            vl_AccumulatedAmount += Int((vl_ValorTitulo * 100))

                                            ' Five zeros fill the collecting-agency field.
                                            stwArquivo.Write("00000")
                                            'POSICAO[106,106] - BRANCO
                                            stwArquivo.Write(Space(1))
                                            'POSICAO[107,108] - ESPECIE DO TITULO
                                            stwArquivo.Write("02")

                                            'POSICAO[109,109] - Identificação do título
                                            stwArquivo.Write(If(.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, .Fields("DS_ACEITE").Value, Space(1)))
                                            'POSICAO[110,117] - DATA DE EMISSAO DO TITULO
                                            stwArquivo.Write(If(.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, CDate(.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"), "00000000"))
                                            'POSICAO[118,118] - CODIGO DA MULTA
                                            If .Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                                ' Code 1 when the interest rate is above zero,
                                                ' otherwise 0.
                                                stwArquivo.Write(If(vl_valor_juros > 0, "1", "0"))
                                            Else
                                                ' Gives the same output as the other branch for any
                                                ' value of X_MOSTRAR_VALOR_MULTA.
                                                stwArquivo.Write(If(vl_valor_juros > 0, "1", "0"))
                                            End If
                                            'POSICAO[119,126] - DATA QUE COMECA A SER COBRADA A JUROS DO TITULO
                                            stwArquivo.Write(If(vl_valor_juros > 0, CDate(.Fields("DT_VENCIMENTO").Value).AddDays(.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value).ToString("ddMMyyyy"), "00000000"))
                                            'POSICAO[127,141] - VALOR DE JUROS A SER COBRADO
                                            If .Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                                ' The interest rate is formatted with two decimals,
                                                ' and then every separator is removed. 1.5 becomes
                                                ' "1.50", then "150", and 1234.5 becomes "123450",
                                                ' each padded to 15 digits.
                                                stwArquivo.Write(CDbl(vl_valor_juros).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                                            Else
                                                ' Here the amount times the rate is written, rounded
                                                ' by Format to a whole number. 100.00 × 2 gives
                                                ' "000000000000200".
                                                stwArquivo.Write(Format(vl_ValorTitulo * CDbl(vl_valor_juros), "000000000000000"))
                                            End If

                                            'POSICAO[142,142] - CODIGO DO DESCONTO 1

                                            If FormatDecimalValue(.Fields("PR_DESC_BOLETO").Value.ToString()) > 0 Or FormatDecimalValue(.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString()) > 0 Then
                                                ' A discount exists when either the slip percentage
                                                ' or the account percentage is above zero. The slip
                                                ' percentage wins when both are set.
                                                stwArquivo.Write("1")

                                                'POSICAO[143,150] - DATA DE DESCONTO 1 QUANDO EXISTIR

                                                vgData = CDate(.Fields("DT_VENCIMENTO").Value)
                                                ' The discount deadline is the due date minus the
                                                ' discount days. A title due on day 20 with 5 days
                                                ' gives day 15, and a non-numeric day count counts
                                                ' as 0.
                                                vgData = CDate(vgData).AddDays(ToInteger(vl_qtd_dias_desconto, 0) * -1)
                                                ' The date is round-tripped through a string held in
                                                ' vgData, so it relies on the culture parsing the
                                                ' same format it produced.
                                                stwArquivo.Write(Format(CDate(vgData), "ddMMyyyy"))

                                                'POSICAO[151,165] - VALOR DESCONTO A SER CONCEDIDO
                                                If FormatDecimalValue(.Fields("PR_DESC_BOLETO").Value.ToString()) > 0 Then
                                                    ' Discount = installment × percent / 100, rounded to
                                                    ' cents. 200.00 at 2.5% gives 5.00, written as "500"
                                                    ' padded to 15.
                                                    vl_ValorDesconto = Math.Round(.Fields("VL_PARCELA").Value * (.Fields("PR_DESC_BOLETO").Value / 100), 2)
                                                    ' Removing the "." turns a two-decimal value into
                                                    ' cents.
                                                    stwArquivo.Write(FormatDecimalValue(Format(vl_ValorDesconto, "#0.00").ToString()).Replace(".", "").PadLeft(15, "0"))
                                                Else
                                                    ' Same calculation, using the account-based
                                                    ' percentage.
                                                    vl_ValorDesconto = Math.Round(.Fields("VL_PARCELA").Value * (.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100), 2)
                                                    ' Same cent formatting as the slip-percentage path.
                                                    stwArquivo.Write(FormatDecimalValue(Format(vl_ValorDesconto, "#0.00").ToString()).Replace(".", "").PadLeft(15, "0"))
                                                End If

                                            Else
                                                ' With no discount, the code, date and amount are
                                                ' written as 0, eight zeros and fifteen zeros,
                                                ' keeping the segment width.
                                                stwArquivo.Write("0")
                                                ' Eight zeros stand for the missing discount date.
                                                stwArquivo.Write("".PadLeft(8, "0"))
                                                ' Fifteen zeros stand for the missing discount
                                                ' amount.
                                                stwArquivo.Write("".PadLeft(15, "0"))

                                            End If

                                            'POSICAO[166,180] DESCONTO DE ABATIMENTO
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            'POSICAO[181,195]
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            ' Two spaces plus twelve zeros, then eleven spaces,
                                            ' make 25 positions. That matches the "CR"-prefixed
                                            ' identification the registration branch writes in the
                                            ' same place. In this branch the protest code is 8 for
                                            ' a title flagged for negative listing, 1 when
                                            ' DS_PROTESTAR is "S", and otherwise 3.
                                            stwArquivo.Write("  ".PadRight(14, "0") & Space(11))

                                            'CODIGO PARA PROTESTO
                                            stwArquivo.Write(If(.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, If(Not IsDBNull(.Fields("X_NEGATIVADO").Value) AndAlso .Fields("X_NEGATIVADO").Value, "8", If(.Fields("DS_PROTESTAR").Value = "S", "1", "3")), Space(1)))

                                            'Numero de dias para protesto
                                            stwArquivo.Write(Format(CDbl(vl_dias_protesto), "00"))

                                            'Codigo da Moeda
                                            stwArquivo.Write("0")

                                            'Uso Exclusivo Febraban
                                            stwArquivo.Write(Space(3))

                                            'Ocorrencia
                                            stwArquivo.Write(If(.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, "09", Space(2)))
                                            'Branco - Uso Febraban
                                            stwArquivo.Write(Space(11) & vbNewLine)

                                        Else

                                            ' The 15-character document field is the document
                                            ' number padded to 13 digits followed by the
                                            ' installment padded to 2. Document 123, installment 1
                                            ' gives "0000000000123" followed by "01".
                                            stwArquivo.Write(.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(13, "0") & .Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"))

                                            'POSICAO[078,085] - DATA DE VENCIMENTO DO TITULO
                                            stwArquivo.Write(CDate(.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))

                                            ' A new title is registered with its balance in cents,
                                            ' padded to 15 digits.
                                            stwArquivo.Write(Int((.Fields("VL_SALDO").Value) * 100).ToString.PadLeft(15, "0"))
                                            ' The same cent value goes into the running total.
                                            vl_AccumulatedAmount += Int((.Fields("VL_SALDO").Value) * 100)

                                            'AGENCIA COBRADORA
                                            stwArquivo.Write("00000")
                                            'POSICAO[106,106] - BRANCO
                                            stwArquivo.Write(" ")

                                            'POSICAO[107,108] - ESPECIE DO TITULO
                                            stwArquivo.Write(rst_Convenio.Fields("CD_ESPECIE").Value.ToString.PadLeft(2, "0"))
                                            ' The acceptance flag comes from the convenio here,
                                            ' while the occurrence branch takes it from the title
                                            ' row.
                                            stwArquivo.Write(rst_Convenio.Fields("DS_ACEITE").Value)
                                            ' Emission date in ddMMyyyy format, read from the
                                            ' staging row.
                                            stwArquivo.Write(CDate(.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))

                                            'POSICAO[118,118] - CODIGO DA MULTA
                                            If .Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                                ' Code 1 when the interest rate string converts to a
                                                ' value above zero, otherwise 0.
                                                stwArquivo.Write(If(vl_valor_juros > 0, "1", "0"))
                                            Else
                                                ' Both branches write the same code.
                                                stwArquivo.Write(If(vl_valor_juros > 0, "1", "0"))
                                            End If

                                            'POSICAO[119,126] - DATA QUE COMECA A SER COBRADA A JUROS DO TITULO
                                            stwArquivo.Write(If(vl_valor_juros > 0, CDate(.Fields("DT_VENCIMENTO").Value).AddDays(.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value).ToString("ddMMyyyy"), "00000000"))
                                            'POSICAO[127,141] - VALOR DE JUROS A SER COBRADO
                                            If .Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                                ' Same separator-stripping as the occurrence branch:
                                                ' a rate of 2 becomes "200", padded to 15.
                                                stwArquivo.Write(CDbl(vl_valor_juros).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                                            Else
                                                ' Balance times the rate, rounded to a whole number
                                                ' by the 15-digit format.
                                                stwArquivo.Write(Format(.Fields("VL_SALDO").Value * CDbl(vl_valor_juros), "000000000000000"))
                                            End If

                                            'POSICAO[142,142] - CODIGO DO DESCONTO 1

                                            If FormatDecimalValue(.Fields("PR_DESC_BOLETO").Value.ToString()) > 0 Or FormatDecimalValue(.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString()) > 0 Then

                                                '----------------------------------------------------------------------------------------------------------------
                                                'POSICAO[143,150] - DATA DE DESCONTO 1 QUANDO EXISTIR

                                                vgData = CDate(.Fields("DT_VENCIMENTO").Value)
                                                ' Discount deadline is the due date minus the
                                                ' discount days, with 0 used when the day count is
                                                ' not numeric.
                                                vgData = CDate(vgData).AddDays(ToInteger(vl_qtd_dias_desconto, 0) * -1)

                                                ' Discount code 1 is written only after the deadline
                                                ' is computed, so the code and its date stay
                                                ' together.
                                                stwArquivo.Write("1")

                                                ' Deadline in ddMMyyyy format, taken back from the
                                                ' string form in vgData.
                                                stwArquivo.Write(CDate(vgData).ToString("ddMMyyyy"))

                                                'POSICAO[151,165] - VALOR DESCONTO A SER CONCEDIDO

                                                If FormatDecimalValue(.Fields("PR_DESC_BOLETO").Value.ToString()) > 0 Then

                                                    ' Slip-percentage discount on the installment value,
                                                    ' rounded to cents. 150.00 at 10% gives 15.00,
                                                    ' written as "1500".
                                                    vl_ValorDesconto = Math.Round(.Fields("VL_PARCELA").Value * (.Fields("PR_DESC_BOLETO").Value / 100), 2)

                                                    ' The "." is removed to give a value in cents, then
                                                    ' padded to 15 digits.
                                                    stwArquivo.Write(FormatDecimalValue(Format(vl_ValorDesconto, "#0.00").ToString()).Replace(".", "").PadLeft(15, "0"))

                                                Else

                                                    ' The formatted string is assigned back to a Double,
                                                    ' so the value goes through the current culture's
                                                    ' number parsing before the cent formatting below.
                                                    vl_ValorDesconto = Format(Math.Round(.Fields("VL_PARCELA").Value * (.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100), 2), "#0.00")

                                                    ' Same cent formatting as the slip-percentage path.
                                                    stwArquivo.Write(FormatDecimalValue(Format(vl_ValorDesconto, "#0.00").ToString()).Replace(".", "").PadLeft(15, "0"))
                                                End If

                                                '----------------------------------------------------------------------------------------------------------------

                                            Else
                                                ' With no discount, zero placeholders keep the code,
                                                ' date and amount fields at their fixed widths.
                                                stwArquivo.Write("0")
                                                ' Eight zeros in place of the discount date.
                                                stwArquivo.Write("".PadLeft(8, "0"))
                                                ' Fifteen zeros in place of the discount amount.
                                                stwArquivo.Write("".PadLeft(15, "0"))

                                            End If

                                            'POSICAO[166,180] DESCONTO DE ABATIMENTO
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            'POSICAO[181,195]
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            'IDENTIFICACAO DO TITULO NA EMPRESA
                                            stwArquivo.Write(String.Format("CR{0}{1}{2}", .Fields("CD_LANCAMENTO").Value.ToString.PadLeft(6, "0"), .Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0"), Space(11)))


                                            'Tipo de Protesto
                                            If CDbl(vl_dias_protesto) > 0 Then
                                                ' When protest days are above zero, a title flagged
                                                ' for negative listing gets code 8, DS_PROTESTAR "S"
                                                ' gets 1, and anything else gets 3.
                                                stwArquivo.Write(If(Not IsDBNull(.Fields("X_NEGATIVADO").Value) AndAlso .Fields("X_NEGATIVADO").Value, "8", If(.Fields("DS_PROTESTAR").Value = "S", "1", "3")))
                                            Else
                                                ' Zero protest days always write code 3.
                                                stwArquivo.Write("3")

                                            End If

                                            'NUMERO DE DIAS PARA PROTESTO
                                            stwArquivo.Write(Format(CDbl(vl_dias_protesto), "00"))

                                            'Codigo da Moeda
                                            stwArquivo.Write("0")

                                            'Uso Exclusivo Febraban
                                            stwArquivo.Write(Space(3))

                                            'OCORRENCIA
                                            stwArquivo.Write("09")
                                            'Uso Febraban
                                            stwArquivo.Write("".PadRight(11, "0") & vbNewLine)

                                        End If

                                        ' Moves the lot sequence past the P segment, so the Q
                                        ' segment gets the next number.
                                        vl_Contador_Lote += 1
                                        ' One increment per title, whichever branch produced its P
                                        ' segment.
                                        NumeroGeradoBoleto += 1
                                        'Contador de linhas para o final do arquivo
                                        vl_Contador_Registros += 1

                                        '-----------------------------------------------------------------------------
                                        'SEGMENTO Q
                                        '-----------------------------------------------------------------------------

                                        stwArquivo.Write("133")
                                        ' Q segments always belong to lot 0001, like every detail
                                        ' record.
                                        stwArquivo.Write("0001")
                                        ' Record type 3 marks a detail segment, as in the P
                                        ' segment above.
                                        stwArquivo.Write("3")
                                        ' For the first title this writes 00002, just after its P
                                        ' segment's 00001.
                                        stwArquivo.Write(vl_Contador_Lote.ToString.PadLeft(5, "0"))
                                        ' The segment letter follows the sequence number.
                                        stwArquivo.Write("Q")
                                        ' A single blank separates the segment letter from the
                                        ' command code.
                                        stwArquivo.Write(Space(1))
                                        ' The command code here comes from the convenio, not from
                                        ' the per-title movement chosen for the P segment.
                                        stwArquivo.Write(rst_Convenio.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))

                                        'Tipo de inscricao do Sacado 
                                        vlEntidadeCPF = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString())

                                        ' The payer's stripped document picks type 2 for 14 digits
                                        ' and type 1 otherwise.
                                        If Len(vlEntidadeCPF) = 14 Then
                                            ' Type 2 for a 14-digit payer document.
                                            stwArquivo.Write("2")
                                        Else
                                            ' Type 1 for any other length, empty included.
                                            stwArquivo.Write("1")
                                        End If

                                        ' The payer document is padded to 15 digits, one wider
                                        ' than the 14-digit company field in the file header.
                                        stwArquivo.Write(vlEntidadeCPF.PadLeft(15, "0"))

                                        ' Accents are removed before the write, because the ASCII
                                        ' writer would otherwise put '?' in the payer name.
                                        vl_nome = RemoveAcentos(.Fields("DS_ENTIDADE").Value.ToString())
                                        ' The name is cut to 40 characters and padded with spaces.
                                        stwArquivo.Write(vl_nome.Substring(0, Math.Min(40, vl_nome.Length)).PadRight(40, " "))


                                        '-----------------------------------------------------------------------------------------------------
                                        vl_rua = ""
                                        ' Both address parts are reset for each title, so one
                                        ' title's address cannot leak into the next.
                                        vl_bairro = ""
                                        ' A billing street that is not null switches every address
                                        ' part to the billing columns. Otherwise the main address
                                        ' columns are used.
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                ' The street starts the line, and number, letter and
                                                ' complement are appended with single spaces, each
                                                ' only when not null.
                                                vl_rua = .Fields("DS_ENDERECO_COBRANCA").Value

                                            End If
                                            ' The number is appended only when present, so a
                                            ' missing number adds no extra space.
                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                ' Street "Rua A" with number 10 becomes "Rua A 10".
                                                vl_rua = vl_rua & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If
                                            ' An optional letter goes after the number.
                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                ' Appended with a single space, like the number.
                                                vl_rua = vl_rua & " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If
                                            ' An optional complement comes last on the street
                                            ' line.
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                ' Appended with a single space, like the other
                                                ' parts.
                                                vl_rua = vl_rua & " " & .Fields("DS_COMPLEMENTO_COBRANCA").Value
                                            End If
                                            ' The neighbourhood comes from the billing columns in
                                            ' this branch.
                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                ' Left empty when the billing neighbourhood is null.
                                                vl_bairro = .Fields("DS_BAIRRO_COBRANCA").Value

                                            End If

                                        Else
                                            ' Same assembly as the billing branch, using the main
                                            ' address columns.
                                            If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                ' The main street starts the line when it is not
                                                ' null.
                                                vl_rua = .Fields("DS_ENDERECO").Value
                                            End If
                                            ' The main address number is appended only when
                                            ' present.
                                            If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                ' Joined with a single space.
                                                vl_rua = vl_rua & " " & .Fields("NR_NUMERO").Value
                                            End If
                                            ' The optional letter of the main address.
                                            If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                ' Joined with a single space.
                                                vl_rua = vl_rua & " " & .Fields("DS_LETRA").Value
                                            End If
                                            ' The optional complement of the main address.
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                ' Joined with a single space.
                                                vl_rua = vl_rua & " " & .Fields("DS_COMPLEMENTO").Value
                                            End If
                                            ' The main neighbourhood goes into its own
                                            ' 15-character field.
                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                ' Left empty when the main neighbourhood is null.
                                                vl_bairro = .Fields("DS_BAIRRO").Value
                                            End If

                                        End If

                                        'ENDERECO
                                        stwArquivo.Write(RemoveAcentos(vl_rua.Substring(0, Math.Min(40, vl_rua.Length)).PadRight(40, " ")))
                                        'BAIRRO
                                        stwArquivo.Write(RemoveAcentos(vl_bairro.Substring(0, Math.Min(15, vl_bairro.Length)).PadRight(15, " ")))

                                        ' The billing CEP, city and state are used only when both
                                        ' billing city and billing CEP are present. Otherwise all
                                        ' three come from the main address, so the fields are
                                        ' never mixed.
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                            ' The regex removes every non-digit, so "12.345-678"
                                            ' becomes "12345678". The result is then left-padded
                                            ' to 8 digits.
                                            vl_cep = RegexObj.Replace(.Fields("NR_CEP_COBRANCA").Value.ToString().Trim(), "")
                                            ' Accents are stripped and the text trimmed before the
                                            ' city is truncated to 15 characters.
                                            vl_cidade = RemoveAcentos(.Fields("DS_CIDADE_COBRANCA").Value.ToString()).Trim()
                                            ' The state is padded to 2 characters but not
                                            ' truncated.
                                            vl_estado = .Fields("DS_UF_COBRANCA").Value.ToString()
                                        Else
                                            ' CEP from the main address, with non-digits removed
                                            ' the same way.
                                            vl_cep = RegexObj.Replace(.Fields("NR_CEP").Value.ToString().Trim(), "")
                                            ' City from the main address, without accents and
                                            ' trimmed.
                                            vl_cidade = RemoveAcentos(.Fields("DS_CIDADE").Value.ToString()).Trim()
                                            ' State from the main address.
                                            vl_estado = .Fields("DS_UF").Value.ToString()
                                        End If

                                        'CEP
                                        stwArquivo.Write(vl_cep.PadLeft(8, "0"))
                                        'CIDADE
                                        stwArquivo.Write(vl_cidade.Substring(0, Math.Min(15, vl_cidade.Length)).PadRight(15, " "))
                                        'SIGLA
                                        stwArquivo.Write(vl_estado.PadRight(2, " "))
                                        'USO FUTURO
                                        stwArquivo.Write("0")
                                        'USO FUTURO
                                        stwArquivo.Write("000000000000000")
                                        'USO FUTURO
                                        stwArquivo.Write(Space(40))
                                        'USO FUTURO
                                        stwArquivo.Write("000")
                                        'USO FUTURO
                                        stwArquivo.Write(Space(20))
                                        'USO FUTURO
                                        stwArquivo.Write(Space(8))

                                        ' Ends the Q segment; everything after the address is
                                        ' fixed filler.
                                        stwArquivo.Write(vbNewLine)
                                        '---------------------------------------------------
                                        'Acumulador de linha (controle) para o trailer 
                                        vl_Contador_Lote += 1
                                        ' The Q segment is counted toward the file total.
                                        vl_Contador_Registros += 1

                                        '----------------Nova linha - SEGMENTO R --> Multa ----------------------------
                                        If .Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 OrElse .Fields("PR_MULTA_BOLETO").Value Then
                                            ' The R segment is written only for titles with a
                                            ' fine. It takes the next lot sequence after the Q
                                            ' segment.
                                            stwArquivo.Write("133")
                                            ' The R segment is in the same lot as the P and Q
                                            ' segments.
                                            stwArquivo.Write("0001")
                                            ' Record type 3, as for the other detail segments.
                                            stwArquivo.Write("3")
                                            ' For the first title with a fine this writes 00003.
                                            stwArquivo.Write(String.Format("{0}", vl_Contador_Lote.ToString.PadLeft(5, "0")))
                                            ' Segment letter R.
                                            stwArquivo.Write("R")
                                            ' Blank before the command code.
                                            stwArquivo.Write(" ")
                                            ' Like the Q segment, the R segment uses the convenio
                                            ' command code.
                                            stwArquivo.Write(rst_Convenio.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))
                                            'DESCONTO 2
                                            stwArquivo.Write("0")
                                            ' Second discount date: always zeros.
                                            stwArquivo.Write("".PadLeft(8, "0"))
                                            ' Second discount amount: always zeros.
                                            stwArquivo.Write("".PadLeft(15, "0"))
                                            'DESCONTO 3
                                            stwArquivo.Write("0")
                                            ' Third discount date: always zeros.
                                            stwArquivo.Write("".PadLeft(8, "0"))
                                            ' Third discount amount: always zeros.
                                            stwArquivo.Write("".PadLeft(15, "0"))

                                            'CODIGO DA MULTA
                                            Dim vlMostrarValorMulta As Boolean = .Fields("X_MOSTRAR_VALOR_MULTA").Value
                                            ' Showing the fine as a value writes code 1. Otherwise
                                            ' code 2 is written and the field below carries a
                                            ' percentage.
                                            If vlMostrarValorMulta Then
                                                ' Code 1: the fine field carries an amount.
                                                stwArquivo.Write("1")
                                            Else
                                                ' Code 2: the fine field carries a rate.
                                                stwArquivo.Write("2")
                                            End If

                                            'DATA DA MULTA
                                            Dim vlDataMulta As Date = CDate(.Fields("DT_VENCIMENTO").Value)
                                            ' The fine starts the configured number of days after
                                            ' the due date. Due on day 10 with 2 days gives day
                                            ' 12.
                                            vlDataMulta = vlDataMulta.AddDays(.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)
                                            ' Fine start date in ddMMyyyy format.
                                            stwArquivo.Write(Format(vlDataMulta, "ddMMyyyy"))

                                            'VALOR OU PERCENTUAL DA MULTA
                                            Dim vlPercentualMulta As Double = 0
                                            ' The title's fine rate is used when above zero,
                                            ' otherwise the convenio's. DoubleValue supplies 0 as
                                            ' the fallback.
                                            If DoubleValue(.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > 0 Then
                                                ' Title-level fine rate.
                                                vlPercentualMulta = DoubleValue(.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
                                            Else
                                                ' Convenio fine rate, used when the title has none.
                                                vlPercentualMulta = DoubleValue(rst_Convenio.Fields("PR_MULTA_BOLETO"), 0)
                                            End If

                                            ' The fine value is based on the installment for
                                            ' write-offs and on the balance otherwise, the same
                                            ' base used in the P segment.
                                            If vlMostrarValorMulta Then
                                                ' Base amount for the fine value.
                                                Dim vlValorBase As Decimal
                                                ' A write-off uses the installment value.
                                                If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                    ' Full installment as the base.
                                                    vlValorBase = .Fields("VL_PARCELA").Value
                                                Else
                                                    ' Balance as the base.
                                                    vlValorBase = .Fields("VL_SALDO").Value
                                                End If
                                                ' Fine = base × rate / 100. With a comma as decimal
                                                ' separator, 1000 at 2% gives "0000000000020,00",
                                                ' and removing the comma leaves "000000000002000".
                                                stwArquivo.Write(Replace(Format(vlValorBase * vlPercentualMulta / 100, "0000000000000.00"), ",", ""))
                                            Else
                                                ' In the rate case, the rate itself is formatted the
                                                ' same way: 2 becomes "000000000000200" under a
                                                ' comma separator.
                                                stwArquivo.Write(Replace(Format(vlPercentualMulta, "0000000000000.00"), ",", ""))
                                            End If

                                            'INFORMACAO AO PAGADOR
                                            stwArquivo.Write(Space(10))
                                            'MENSAGEM 3
                                            stwArquivo.Write(Space(40))
                                            'MENSAGEM 4
                                            stwArquivo.Write(Space(40))
                                            'USO EXCLUSIVO FEBRABAN/CNAB
                                            stwArquivo.Write(Space(20))

                                            'DATA LIMITE DE PAGAMENTO
                                            If Not IsDBNull(.Fields("NR_DIAS_NAO_RECEBER").Value) Then
                                                ' The payment limit is the due date plus
                                                ' NR_DIAS_NAO_RECEBER, written only when that value
                                                ' is present.
                                                Dim vlDataLimite As Date = CDate(.Fields("DT_VENCIMENTO").Value)
                                                ' Due on day 10 with 30 days gives a limit thirty
                                                ' days later, in ddMMyyyy format.
                                                stwArquivo.Write(vlDataLimite.AddDays(.Fields("NR_DIAS_NAO_RECEBER").Value).ToString("ddMMyyyy"))
                                            Else
                                                ' Without a limit, eight zeros keep the field width.
                                                stwArquivo.Write("".PadLeft(8, "0"))
                                            End If

                                            ' The remaining R positions are fixed filler and carry
                                            ' no title data.
                                            stwArquivo.Write("".PadLeft(3, "0"))
                                            ' Five zeros of filler.
                                            stwArquivo.Write("".PadLeft(5, "0"))
                                            ' One blank of filler.
                                            stwArquivo.Write(Space(1))
                                            ' Twelve zeros of filler.
                                            stwArquivo.Write("".PadLeft(12, "0"))
                                            ' One blank of filler.
                                            stwArquivo.Write(Space(1))
                                            ' One blank of filler.
                                            stwArquivo.Write(Space(1))
                                            ' A single zero of filler.
                                            stwArquivo.Write("0")
                                            ' Nine blanks end the R segment.
                                            stwArquivo.Write(Space(9))

                                            ' Sequence moves past the R segment, so the next
                                            ' title's P segment continues the numbering.
                                            vl_Contador_Lote += 1
                                            ' Ends the R record.
                                            stwArquivo.Write(vbNewLine)
                                            ' The R segment is counted toward the file total.
                                            vl_Contador_Registros += 1
                                        End If

                                        ' Without this the loop would never reach EOF.
                                        .MoveNext()

                                    End While
                                    ' Titles are closed only after every detail is written. The
                                    ' convenio recordset stays open for the trailers.
                                    rst_Titulos.Close()

                                    ' The variable is set to Nothing here, so the Catch's close
                                    ' call only sees it when the error happened earlier.
                                    rst_Titulos = Nothing
                                Else
                                    ' Closes the empty title set; the headers above and the
                                    ' trailers below are still written.
                                    .Close()
                                End If
                            End With

                            ' Counts the lot trailer in the file total before that trailer is
                            ' written.
                            vl_Contador_Registros += 1
                            ' The lot count includes the trailer itself. One title with P, Q and R
                            ' reaches 4 in the loop, becomes 5 here, and the trailer writes 000005
                            ' for the header, the three segments and the trailer.
                            vl_Contador_Lote += 1

                            '----------------Nova linha - Trailer de Lote - 05 --> Único registro --------------------- 
                            'POSICAO[001,003] - CODIGO DO BANCO NA COMPENSAÇÃO
                            stwArquivo.Write("133")
                            'POSICAO[004,007] - LOTE DE SERVIÇO, usar 1
                            stwArquivo.Write("0001")
                            'POSICAO[008,008] - TIPO DO REGISTRO
                            stwArquivo.Write("5")
                            'POSICAO[009,017] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(9))
                            'POSICAO[018,023] - NUMERO DE REGISTROS NO LOTE
                            stwArquivo.Write(vl_Contador_Lote.ToString.PadLeft(6, "0"))
                            'POSICAO[024,115] - ZEROS
                            stwArquivo.Write("".PadLeft(92, "0"))
                            'POSICAO[116,240] - BRANCO
                            stwArquivo.Write(Space(125))
                            ' Ends the lot trailer record.
                            stwArquivo.Write(vbNewLine)
                            ' Counts the file trailer in advance, so its own record total includes
                            ' it. One title with P, Q and R gives 7: two headers, three segments,
                            ' two trailers.
                            vl_Contador_Registros += 1


                            '----------------Nova linha - Trailer de Arquivo ÚNICO --> 01 UNICA VEZ
                            'POSICAO[001,003] - CODIGO DO BANCO NA COMPENSACAO
                            stwArquivo.Write("133")
                            'POSICAO[004,007] - LOTE DE SERVICO
                            stwArquivo.Write("9999")
                            'POSICAO[008,008] - TIPO DO REGISTRO
                            stwArquivo.Write("9")
                            'POSICAO[009,017] - USO EXCLUSIVO FEBRABAN/CNAB
                            stwArquivo.Write(Space(9))
                            'POSICAO[018,023] - QTDE DE LOTES DO ARQUIVO
                            stwArquivo.Write(vl_Quantidade_Lotes.ToString.PadLeft(6, "0"))
                            'POSICAO[024,029] - QTDE DE REGISTROS DO ARQUIVO
                            stwArquivo.Write(vl_Contador_Registros.ToString.PadLeft(6, "0"))
                            'POSICAO[030,035] - QTDE DE CONTAS PARA CONCILIACAO
                            stwArquivo.Write("".PadLeft(6, "0"))
                            'POSICAO[036,240] - BRANCO
                            stwArquivo.Write(Space(205))
                            ' The file trailer is the last record and also ends with a line break.
                            stwArquivo.Write(vbNewLine)

                            ' Closing flushes the writer, so the file is complete on disk before
                            ' the database updates below run.
                            stwArquivo.Close()
                        End If

                    End With

                    'Fechar e Liberar RecordSet
                    rst_Convenio.Close()
                    ' The recordset is released only on the success path. On an exception, the
                    ' Catch closes the file and any recordset still open.
                    rst_Convenio = Nothing

                    ' The status is reset before the database updates, which run next on the
                    ' success path only.
                    With My.Forms.frm_Principal
                        ' Status text shown once the file is written.
                        .st_Status.Text = "Pronto."
                        ' Repaints the status label before the database updates.
                        Application.DoEvents()
                    End With

                    'Atualiza o Nr de remessa
                    CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {Cd_Convenio}")

                    ' Runs only after the remittance number was incremented and the file was
                    ' written. A failure before this point leaves the staged titles as they were.
                    Atualiza_Titulos_Gerados()

                    ' Success is reported only after the file is closed and both database steps
                    ' have returned.
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ' The status text is set once more after the message box is closed.
                    With My.Forms.frm_Principal
                        ' Leaves the main form showing the ready status.
                        .st_Status.Text = "Pronto."
                    End With
                Catch ex As Exception
                    ' The writer is closed so the partly written file is released. It stays on
                    ' disk with whatever was written before the error.
                    If Not stwArquivo Is Nothing Then
                        ' Closing here releases the file handle; it does not remove the file.
                        stwArquivo.Close()
                    End If
                    ' Both recordsets are passed to Fechar_Recordset, whichever point the error
                    ' came from.
                    Fechar_Recordset(rst_Titulos)
                    ' The convenio recordset is closed the same way as the titles.
                    Fechar_Recordset(rst_Convenio)
                    ' The message includes this method's name, found by reflection, so the error
                    ' report shows where the error came from.
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & " " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

End Class
