' Builds a SICREDI 240-column remittance file for the convenio chosen on the form, then records
' that the file was sent. GerarArquivoSicredi240 first picks a file name and folder and reads the
' convenio row into Rst. It then writes the file header and the lot header. For each row of the
' user's temporary remittance view it writes a group of P, Q, optional R, S and Y detail segments,
' and it ends with a lot trailer and a file trailer. Counters for lot records, file lines, titles
' and total cents are shared by all segments and feed the trailers, so the segments must be
' written in this order. After writing, the convenio's stored remittance number is incremented and
' Atualiza_Titulos_Gerados is called.
#Region "Imports"

Imports ADODB
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports nMivorio.Tools.MetodosExtensao

#End Region

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Funções"

#Region "Arquivo SICREDI 240"

    ''' <summary>
    ''' Runs in three stages. First a SaveFileDialog names and locates the output file. Then every
    ''' record is written through one ASCII StreamWriter inside a Try. Finally NR_REMESSA is raised
    ''' and the generated titles are updated. An exception inside the Try closes the writer and goes
    ''' to Trata_Erros, so a failed run does not advance the remittance number. The trailing
    ''' comments give 240-column positions, and each Write must keep its exact width or every later
    ''' column shifts.
    ''' </summary>
    Private Sub GerarArquivoSicredi240()
        'Variaveis Locais
        Dim Rst As New ADODB.Recordset
        Dim Sql As String
        Dim Rst_Boletos As New ADODB.Recordset
        Dim Rst_Mov As New ADODB.Recordset
        Dim Cx_Dialog As New SaveFileDialog
        ' Number of titles written. Each boleto adds one after its P segment, and the final count
        ' goes into the lot trailer.
        Dim Contador As Integer = 0
        ' Running total of title values in cents for the lot trailer; 150.25 adds 15025. As an
        ' Integer it can hold at most 2,147,483,647 cents.
        Dim Total_Valor As Integer = 0
        ' Per-boleto rates and day counts kept as text. Each loop pass overwrites them with the
        ' boleto's own value when that value is positive, and otherwise with the convenio default
        ' from Rst.
        Dim Pr_Juros As String = ""
        Dim Pr_Multa As String = ""
        Dim Nr_Dias_Protesto As String = ""
        Dim Nr_Dias_Desconto As String = ""
        ' Holds the discount limit date as text between steps; CDate turns it back into a date
        ' before it is formatted.
        Dim Nr_Juros As String
        ' Sequence number inside lot 0001. It becomes 1 after the lot header, and each detail
        ' segment writes the current value before raising it. The final value, raised once more
        ' for the lot trailer, becomes the lot's record count.
        Dim Contador_Reg_Lote As Integer = 0
        ' Count of physical lines for the file trailer; each record written adds to it.
        Dim Nr_Linhas_Arquivo As Integer = 0
        ' Sacado address, neighbourhood, CEP, city and state. Segment Q fills them for each boleto
        ' and segment Y reuses the same variables.
        Dim DS_Endereco As String = ""
        Dim DS_Bairro As String = ""
        Dim Nr_Cep As String = ""
        Dim DS_CIDADE As String = ""
        Dim DS_UF As String = ""
        ' Convenio code typed on the screen. It feeds the SQL for the convenio view and the
        ' X_BANCO_EMITE_BOLETO query. CLng raises if the box is not numeric, and this line runs
        ' before the Try, so that error bypasses Trata_Erros. The file name, the folder and the
        ' final UPDATE use the Cd_Convenio member instead.
        Dim Cd_Convenio_Tela As Long = CLng(txt_Convenio.Text)
        Dim MMM As String = ""
        ' One-character month code for the file name, which keeps the name at a fixed width.
        ' Months 1 to 9 give their digit, October gives O, November N and December D; for example,
        ' month 11 gives N.
        Select Case Month(Now())
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                MMM = Month(Now())
            Case 10
                MMM = "O"
            Case 11
                MMM = "N"
            Case 12
                MMM = "D"
        End Select
        'Definira os Paramentos do Cx_Dialog
        Cx_Dialog.Title = "Arquivo Remessa"
        ' A non-numeric remittance-number box gives the .CRM extension; a number up to 9 gives .RM
        ' followed by that number. The name is NR_CONVENIO as five digits, then the month code,
        ' then the two-digit day of the month. For example, convenio 1234 on day 5 of month 10
        ' gives 01234O05.CRM, or 01234O05.RM2 when the box holds 2.
        If Not (IsNumeric(txt_NrArquivo_Remessa.Text)) Then
            Cx_Dialog.FileName = Format(CDbl(Busca_Campo_Tabela _
                        (CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), "NR_CONVENIO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")), "00000") & MMM & Format(DatePart("d", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & ".CRM"
            ' The filter matches only the chosen extension, so the dialog lists earlier files of
            ' the same kind.
            Cx_Dialog.Filter = "Remessa (*.CRM) |*.CRM"
        Else
            ' Only one character follows RM in the extension, so 10 or more is refused here before
            ' any file is created.
            If CDbl(txt_NrArquivo_Remessa.Text) > 9 Then
                MsgBox("NÚMERO DE REMESSAS NÃO PODE SER SUPERIOR A 9 (NOVE)!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            Else
                Cx_Dialog.FileName = Format(CDbl(Busca_Campo_Tabela _
                        (CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), "NR_CONVENIO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")), "00000") & MMM & Format(DatePart("d", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & ".RM" & txt_NrArquivo_Remessa.Text
                Cx_Dialog.Filter = "Remessa (*.RM" & txt_NrArquivo_Remessa.Text & ") |*.RM" & txt_NrArquivo_Remessa.Text
            End If
        End If
        ' The convenio may define its own remittance folder, which is created when absent so the
        ' dialog can open in it. Without one, the dialog starts in a Remessas folder beside the
        ' application.
        Dim DS_Caminho_Remessa As String = Busca_Campo_Tabela _
            (CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")
        If Not Trim(DS_Caminho_Remessa) = "" Then
            If Not Directory.Exists(DS_Caminho_Remessa) Then
                Directory.CreateDirectory(DS_Caminho_Remessa)
            End If
            Cx_Dialog.InitialDirectory = DS_Caminho_Remessa
        Else
            Cx_Dialog.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If
        ' Nothing is written unless the user confirms the dialog with a non-blank file name.
        If Cx_Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not Trim(Cx_Dialog.FileName) = "" Then
                ' Opened with append set to False, so an existing file with the same name is
                ' overwritten. ASCII encoding turns any non-ASCII character into a question mark,
                ' which is why customer texts pass through RemoveAcentos before they are written.
                Dim Arquivo As New StreamWriter(Cx_Dialog.FileName, False, System.Text.Encoding.ASCII)
                Try
                    ' Setting the status text and calling DoEvents lets the main form repaint
                    ' while this long routine keeps the UI thread busy.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()
                    Rst.ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows, which
                    ' the empty checks below rely on.
                    Rst.CursorLocation = CursorLocationEnum.adUseClient
                    ' Rst holds the convenio row for the whole run. Every segment takes its bank
                    ' account, default rates, command codes, species, aceite, message and
                    ' NR_REMESSA from it.
                    Sql = $"SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {Cd_Convenio_Tela}"
                    Abrir_RecordSet(CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), CLng(0), Rst, Sql)
                    ' With no convenio row nothing is written to the file.
                    If Rst.RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()
                        ' Removes every non-digit character, for example turning 12.345-678 into
                        ' 12345678. It is reused for the CEP in segments Q and Y.
                        Dim rgx As New Regex("[^0-9]+")
                        ' One server timestamp serves both the file header and the lot header, so
                        ' their dates agree.
                        Dim dataHoraAtual As Date = Busca_DataHora_Servidor(4)
                        ' Company document with its formatting removed. Its length picks the
                        ' inscription type below: 14 digits means CNPJ and any other length means
                        ' CPF.
                        Dim Nr_CPFCNPJ As String = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rst.Fields("NR_CPFCNPJ_FILIAL").Value.ToString)
                        '
                        ' Arquivo Remessa
                        '
                        ' Header Arquivo
                        Arquivo.Write("748") 'Banco - Nr 001 - 003 - 3 - Número do Banco
                        Arquivo.Write("0000") 'Lote - Nr 004 - 007 - 4 - Lote de Serviço Fixo ("0000")
                        Arquivo.Write("0") 'Registro - Nr 008 - 008 - 1 - Tipo Registro Fixo (0)
                        Arquivo.Write(Space(9)) 'Nr 009 - 017 - 9 - (BRANCOS)
                        ' A 14-digit CNPJ gives 2. An 11-digit CPF gives 1 and is zero-padded to
                        ' 14 on the next line.
                        If Len(Nr_CPFCNPJ) = 14 Then 'Nr 018 - 018 - 1 - Tipo inscrição da entidade 1-CPF / 2-CNPJ 
                            Arquivo.Write("2")
                        Else
                            Arquivo.Write("1")
                        End If
                        Arquivo.Write(Nr_CPFCNPJ.PadLeft(14, "0")) 'Nr 019 - 032 -14 - Número de inscrição (CNPJ / CPF)
                        ' Convenio leader code read straight from the table. It is cut to 20
                        ' characters and padded with spaces, and an empty result is written as 20
                        ' spaces. The lot header reuses the same value.
                        Dim Nr_Convenio_Lider As String = retornarValorConsulta(Of String)($"SELECT NR_CONVENIO_LIDER FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {Cd_Convenio_Tela}", "", False)
                        If Not Nr_Convenio_Lider = "" Then 'Nr 033 - 052 - 20 - Código do Convenio
                            Arquivo.Write(Nr_Convenio_Lider.Substring(0, Math.Min(20, Nr_Convenio_Lider.Length)).PadRight(20, " "))
                        Else
                            Arquivo.Write("                    ")
                        End If
                        'Conta Corrente
                        Arquivo.Write(CStr(Rst.Fields("NR_AGENCIA").Value.ToString).PadLeft(5, "0")) 'Nr 053 - 057 - 5 - Agencia
                        ' The check-digit fields are written as the recordset returns them,
                        ' without padding, so each must already be one character or every later
                        ' column shifts.
                        Arquivo.Write(Rst.Fields("NR_AGENCIA_DV").Value) 'Nr 058 - 058 - 1 - Agencia DV
                        Arquivo.Write(CStr(Rst.Fields("NR_CONTACORRENTE").Value.ToString).PadLeft(12, "0")) 'Nr 059 - 070 - 12 - Conta Corrente
                        Arquivo.Write(Rst.Fields("NR_CONTACORRENTE_DV").Value) 'Nr 071 - 071 - 1 - Conta Corrente DV
                        Arquivo.Write(Space(1)) 'Nr 072 - 072 - 1 - Branco
                        'Razão social
                        Dim DS_Filial = CStr(Rst.Fields("DS_FILIAL").Value.ToString)
                        ' The company name is cut to 30 characters before padding so the field
                        ' never grows past its width; a 35-character name loses its last 5.
                        Arquivo.Write(DS_Filial.Substring(0, Math.Min(30, DS_Filial.Length)).PadRight(30, " ").ToUpper) 'Nr 073 - 102 - 30 - Nome da Empresa
                        'Nome do Banco 
                        Arquivo.Write(("SICREDI").PadRight(30, " ")) 'Nr 103 - 132 - 30 - Nome do Banco
                        'branco
                        Arquivo.Write(Space(10)) 'Nr 133 - 142 - 10 - Branco
                        'Define de Remessa
                        Arquivo.Write("1") 'Nr 143 - 143 - 1 - 1 - Remessa / 2 - Retorno
                        ' Date and time come from the server timestamp read above, not from the
                        ' local clock.
                        Arquivo.Write(dataHoraAtual.ToString("ddMMyyyy")) 'Nr 144 - 151 - 8 - Data de Geração
                        Arquivo.Write(dataHoraAtual.ToString("HHmmss")) 'Nr 152 - 157 - 6 - Hora de Geração
                        ' The file carries the stored remittance number plus one: NR_REMESSA 41
                        ' gives 000042 here and 00000042 in the lot header. The UPDATE after
                        ' writing stores 42, so the next run writes 43.
                        Arquivo.Write((Rst.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(6, "0")) 'Nr 158 - 163 - 6 - Nr Remessa
                        ' The layout version is written as stored, without padding, so it must
                        ' already be three characters wide.
                        Arquivo.Write(Rst.Fields("NR_VERSAO_LAYOUT").Value) 'Nr 164 - 166 - 3 - Versão Layout Remessa
                        Arquivo.Write("01600") 'Nr 167 - 171 - 5 - Densidade
                        Arquivo.Write(Space(20)) 'Nr 172 - 191 - 20 - BRANCOS
                        Arquivo.Write(Space(20)) 'Nr 192 - 211 - 20 - Uso Exclusivo a Vans
                        Arquivo.Write(Space(29) & vbNewLine) 'Nr 212 - 240 - 29 - BRANCOS.
                        ' The file header counts as the first line of the file.
                        Nr_Linhas_Arquivo += 1
                        '
                        ' Registro Lote
                        '
                        Arquivo.Write("748") 'Nr 001 - 003 - 3 - Número do Banco
                        ' Every record in this file belongs to lot 0001, matching the single lot
                        ' declared in the file trailer.
                        Arquivo.Write("0001") 'Nr 004 - 007 - 4 - Lote de Serviço
                        Arquivo.Write("1") 'Nr 008 - 008 - 1 - Tipo de Registro
                        Arquivo.Write("R") 'Nr 009 - 009 - 1 - Tipo de Operação R=Remessa
                        Arquivo.Write("01") 'Nr 010 - 011 - 2 - Tipo de Serviço
                        Arquivo.Write(Space(2)) 'Nr 012 - 013 - 2 - BRANCOS
                        Arquivo.Write("040") 'Nr 014 - 016 - 3 - Número da versão do layout do lote
                        Arquivo.Write(Space(1)) 'Nr 017 - 017 - 1 - BRANCO
                        ' Raises the lot counter to 1 so the lot header is included in the
                        ' trailer's record count. The first P segment is still numbered 00001
                        ' because each segment writes the counter before raising it.
                        Contador_Reg_Lote += 1
                        If Len(Nr_CPFCNPJ) = 14 Then 'Nr 018 - 018 -  1 - Tipo de inscrição da empresa 1 - CPF 2 - CNPJ
                            Arquivo.Write("2")
                        Else
                            Arquivo.Write("1")
                        End If
                        ' The lot header writes the company document with 15 digits, one more than
                        ' the file header.
                        Arquivo.Write(Nr_CPFCNPJ.PadLeft(15, "0")) 'Nr 019 - 033 - 15 - Número de inscrição (CNPJ / CPF)
                        If Not Nr_Convenio_Lider = "" Then 'Nr 034 - 053 - 20 - Código do Convenio
                            Arquivo.Write(Nr_Convenio_Lider.Substring(0, Math.Min(20, Nr_Convenio_Lider.Length)).PadRight(20, " "))
                        Else
                            Arquivo.Write("                    ")
                        End If
                        'Conta Corrente
                        Arquivo.Write(CStr(Rst.Fields("NR_AGENCIA").Value.ToString).PadLeft(5, "0")) 'Nr 054 - 058 - 5 - Agencia
                        Arquivo.Write(Rst.Fields("NR_AGENCIA_DV").Value) 'Nr 059 - 059 - 1 - Agencia DV
                        Arquivo.Write(CStr(Rst.Fields("NR_CONTACORRENTE").Value.ToString).PadLeft(12, "0")) 'Nr 060 - 071 - 12 - Conta Corrente
                        Arquivo.Write(Rst.Fields("NR_CONTACORRENTE_DV").Value) 'Nr 072 - 072 - 1 - Conta Corrente DV
                        Arquivo.Write(" ") 'Nr 073 - 073 - 1 - Branco
                        'Razão social
                        Arquivo.Write(DS_Filial.Substring(0, Math.Min(30, DS_Filial.Length)).PadRight(30, " ").ToUpper) 'Nr 074 - 103 - 30 - Nome da Empresa
                        ' Both message fields are left blank.
                        Arquivo.Write(Space(40)) 'Nr 104 - 143 - 40 - Mensagem 1
                        Arquivo.Write(Space(40)) 'Nr 144 - 183 - 40 - Mensagem 2
                        ' Same remittance number as the file header, widened to eight digits.
                        Arquivo.Write((Rst.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(8, "0")) 'Nr 184 - 191 - 8 - Nr Remessa
                        Arquivo.Write(dataHoraAtual.ToString("ddMMyyyy")) 'Nr 192 - 199 - 8 - Data de Gravação
                        ' A remittance carries no credit date, so this field is eight zeros.
                        Arquivo.Write("00000000") 'Nr 200 - 207 - 8 - Data do crédito
                        Arquivo.Write(Space(2)) 'Nr 208 - 209 - 2 - Branco
                        Arquivo.Write(Space(31) & vbNewLine) 'Nr 210 - 240 - 31 - Branco
                        Nr_Linhas_Arquivo += 1
                        '
                        ' Data Set
                        '
                        Rst_Boletos.ActiveConnection = CnBanco
                        Rst_Boletos.CursorLocation = CursorLocationEnum.adUseClient
                        ' The boleto rows come from a temporary view filtered by Codigo_Usuario,
                        ' so only that user's rows are exported.
                        Sql = $"SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {Codigo_Usuario}"
                        Abrir_RecordSet(CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), CLng(0), Rst_Boletos, Sql)
                        Dim CPF_CNPJ As String = ""
                        ' With no boleto rows, the file still gets its headers and trailers, with
                        ' zero titles and a zero total.
                        If Rst_Boletos.RecordCount > 0 Then
                            ' The nosso número is kept as text; assigning the Integer 0 stores
                            ' "0".
                            Dim NossoNumero As String = 0
                            Dim Nr_Contrato As String = ""
                            Do While Not Rst_Boletos.EOF
                                ' Each choice below follows the same rule: a positive per-boleto
                                ' value wins, otherwise the convenio default is used. With
                                ' PR_MULTA_BOLETO_ENTIDADE 0 and a convenio PR_MULTA_BOLETO of 2,
                                ' the fine is 2, formatted to two decimals.
                                If CDbl(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    Pr_Multa = Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                Else
                                    Pr_Multa = Rst.Fields("PR_MULTA_BOLETO").Value
                                End If
                                Pr_Multa = Format(CDbl(Pr_Multa), "Standard")
                                'Prencher as Varivel do Juros
                                If CDbl(Rst_Boletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    Pr_Juros = Rst_Boletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    Pr_Juros = Rst.Fields("PR_JUROS_BOLETO").Value
                                End If
                                'Prencher as Varivel do Dias Protesto
                                If CDbl(Rst_Boletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    Nr_Dias_Protesto = Rst_Boletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    Nr_Dias_Protesto = Rst.Fields("NR_DIAS_PROTESTO").Value
                                End If
                                'Quando estiver negativado
                                If CBool(Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value) AndAlso Rst_Boletos.Fields("X_NEGATIVADO").Value) Then
                                    If Not IsDBNull(Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value) Then
                                        If CInt(Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value) > 0 Then
                                            Nr_Dias_Protesto = Rst_Boletos.Fields("NR_DIAS_NEGATIVAR").Value
                                        End If
                                    End If
                                End If
                                If CDbl(Rst_Boletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    Nr_Dias_Desconto = Rst_Boletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                Else
                                    Nr_Dias_Desconto = Rst.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                End If
                                ' Only carteira 3 sends the caução contract number, cut to 10
                                ' characters and zero-padded on the left, so 1234 becomes
                                ' 0000001234. Other carteiras send ten zeros. This value is
                                ' written only in the baixa and alteration branch of segment P.
                                If Rst.Fields("NR_CARTEIRA").Value = "3" Then
                                    Nr_Contrato = Rst.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Substring(0, Math.Min(10, Rst.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Length)).PadLeft(10, "0")
                                Else
                                    Nr_Contrato = "".PadLeft(10, "0")
                                End If
                                'Registro Detalhe
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(Rst_Boletos.Fields("NR_DOCUMENTO").Value), ("00000000")) & "."
                                Application.DoEvents()
                                '
                                ' Segmento P
                                ' 
                                Arquivo.Write("748") 'Nr 001 - 003 - Código do Banco
                                Arquivo.Write("0001") 'Nr 004 - 007 - Código do lote
                                Arquivo.Write("3") 'Nr 008 - 008 - Codigo do Segmento
                                ' Sequence number within the lot, taken before the increments that
                                ' follow this segment.
                                Arquivo.Write(Contador_Reg_Lote.ToString.PadLeft(5, "0")) 'Nr 009 - 013 - Nr Sequencial Registro Lote 
                                Arquivo.Write("P") 'Nr 014 - 014 - Codigo do Segmento do Registro Detalhe
                                Arquivo.Write(Space(1)) 'Nr 015 - 015 - Branco
                                'Este codigo será 02 quando se tratar de baixa
                                If Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                    Arquivo.Write(Rst_Boletos.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 02 - Codigo de Movimento Remessa
                                Else
                                    If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1") Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True) Then
                                        Arquivo.Write(Rst_Boletos.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 02 - Codigo de Movimento Remessa
                                    Else
                                        Arquivo.Write(Rst_Boletos.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 02 - Codigo de Movimento Remessa
                                    End If
                                End If
                                ' In the detail record, agency and account always come from the
                                ' convenio row, not from the boleto.
                                Arquivo.Write(Rst.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0")) 'Nr 018 - 022 - 5 - Agência
                                Arquivo.Write(Rst.Fields("NR_AGENCIA_DV").Value) 'Nr 023 - 023 - 1 - Digito Verificador da Agencia
                                Arquivo.Write(Rst.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0")) 'Nr 024 - 035 - 12 - Conta Corrente
                                Arquivo.Write(Rst.Fields("NR_CONTACORRENTE_DV").Value) 'Nr 036 - 036 - 1 - Digito Verificador da Conta
                                Arquivo.Write(Space(1)) 'Nr 037 - 037 - 1 - Branco
                                'Este campo deve ser preenchido com o NOSSO NÚMERO 
                                'quando o convênio for SEM registro.
                                'Este campo deve ser preenchido com BRANCOS 
                                'quando o convênio for COM REGISTRO.
                                If Rst.Fields("X_GERANOSSONUMERO").Value = False Then
                                    NossoNumero = 0
                                Else
                                    ' A new jalneMex.Boleto is created for each boleto just to
                                    ' obtain the check digit.
                                    Dim GeraBoleto As New jalneMex.Boleto(conexaoBoleto())
                                    ' The fixed byte falls back to 2 when the boleto's stored
                                    ' value is not numeric.
                                    Dim byte_fixo = If(Not (IsNumeric(Rst_Boletos.Fields("NR_BYTE_NOSSO_NUMERO").Value)), "2", Rst_Boletos.Fields("NR_BYTE_NOSSO_NUMERO").Value)
                                    ' The check-digit input joins the agency (4 digits), posto
                                    ' (2), convenio (5), two-digit emission year, fixed byte and
                                    ' nosso número (5). CN_DV receives it together with bank code
                                    ' 748.
                                    Dim byte_variavel = GeraBoleto.CN_DV(Format(CDbl(Rst_Boletos.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(Rst_Boletos.Fields("NR_POSTO").Value), "00") & Format(CDbl(Rst_Boletos.Fields("NR_CONVENIO").Value), "00000") & Format(Rst_Boletos.Fields("DT_EMISSAO").Value, "yy") & byte_fixo & Format(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value, "00000"), "748", False, 9)
                                    ' The result is the two-digit emission year, the fixed byte,
                                    ' the five-digit number and the digit from CN_DV; number 123
                                    ' with byte 2 gives the year, then 200123, then the digit.
                                    ' PadRight fills it to 20 with trailing zeros.
                                    NossoNumero = Format(CDate(Rst_Boletos.Fields("DT_EMISSAO").Value), "yy") & byte_fixo & Format(CDbl(Rst_Boletos.Fields("NR_NOSSO_NUMERO").Value), "00000") & byte_variavel
                                End If
                                Arquivo.Write(NossoNumero.PadRight(20, "0")) 'Nr 038 - 057 - 20 - Nosso Número 
                                ' Only the first character of NR_CARTEIRA is written, and
                                ' Substring raises if the carteira is empty.
                                Arquivo.Write(Rst.Fields("NR_CARTEIRA").Value.ToString.Substring(0, 1)) 'Nr 058 - 058 - 1 - Modalidade Carteira de Cobrança
                                Arquivo.Write("1")
                                Arquivo.Write("1")
                                ' The query depends only on the screen convenio, so every boleto
                                ' gets the same value: 1 when the bank emits the boleto, otherwise
                                ' 2.
                                If retornarValorConsulta(Of Boolean)($"SELECT X_BANCO_EMITE_BOLETO FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {Cd_Convenio_Tela}", False, False) Then
                                    Arquivo.Write("1")
                                Else
                                    Arquivo.Write("2")
                                End If
                                Arquivo.Write("2")
                                ' The rest of segment P has two layouts. Boletos flagged for baixa
                                ' or due-date alteration send a zeroed document number and
                                ' command-specific values. All other boletos send the full
                                ' new-title data in the Else branch.
                                If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1") Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1") Then
                                    Arquivo.Write("".PadLeft(15, "0"))
                                    ' The due date is sent only for a pure alteration, with the
                                    ' alteration flag at 1 and the baixa flag at 0; a baixa sends
                                    ' eight zeros.
                                    If (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1") AndAlso (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0") Then
                                        'Data do Vencimento
                                        Arquivo.Write(CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                    Else
                                        Arquivo.Write("00000000")
                                    End If
                                    Dim Vl_Titulo As Decimal
                                    ' A baixa sends the full installment value and anything else
                                    ' sends the open balance. Int of value times 100 gives cents,
                                    ' so 150.25 is written as 000000000015025.
                                    If Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                        Arquivo.Write(Int(Rst_Boletos.Fields("VL_PARCELA").Value * 100).ToString.PadLeft(15, "0"))
                                        Vl_Titulo = CDec(Rst_Boletos.Fields("VL_PARCELA").Value)
                                    Else
                                        Arquivo.Write(Int(Rst_Boletos.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"))
                                        Vl_Titulo = CDec(Rst_Boletos.Fields("VL_SALDO").Value)
                                    End If
                                    ' Vl_Titulo holds the same amount as the value just written,
                                    ' so the trailer total matches the detail records.
                                    Total_Valor += Int(Vl_Titulo * 100)
                                    Arquivo.Write("00000")
                                    Arquivo.Write(Space(1)) 'Branco
                                    Arquivo.Write("00")
                                    ' In this branch the aceite and the emission date come from
                                    ' the boleto row.
                                    Arquivo.Write(If(((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True)), Rst_Boletos.Fields("DS_ACEITE").Value, Space(1)))
                                    Arquivo.Write(If(((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True)), CDate(Rst_Boletos.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"), "00000000"))
                                    'Libera ou nao a Impressao do Valor da Multa
                                    If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                        ' Fine code: a positive fine gives 2 when the value is
                                        ' hidden and 1 when it is shown, and a zero fine gives 3
                                        ' in both cases.
                                        Arquivo.Write(If(CDbl(Pr_Multa) > 0, "2", "3"))
                                    Else
                                        Arquivo.Write(If(CDbl(Pr_Multa) > 0, "1", "3"))
                                    End If
                                    ' Interest starts at the due date plus
                                    ' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days, so a value of 1
                                    ' gives the day after the due date. With no interest the date
                                    ' is eight zeros.
                                    If CDbl(Pr_Juros) > 0 Then
                                        Arquivo.Write(CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value).AddDays((Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)).ToString("ddMMyyyy"))
                                    Else
                                        Arquivo.Write("00000000")
                                    End If
                                    ' When X_MOSTRAR_VALOR_MULTA is False the interest rate itself
                                    ' is sent: 1.5 becomes 1.50, stripping separators leaves 150,
                                    ' and padding gives 000000000000150. When it is True, title
                                    ' value times rate is written with no decimal places, so 100
                                    ' times 1.5 also gives 000000000000150.
                                    If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                        Arquivo.Write(CDbl(Pr_Juros).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                                    Else
                                        Arquivo.Write(Format(CDbl(Vl_Titulo) * CDbl(Pr_Juros), "000000000000000"))
                                    End If
                                    ' A discount exists when either the boleto percentage or the
                                    ' current-account percentage is positive. When both are
                                    ' positive, the boleto percentage is used.
                                    If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Or (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString)) > 0) Then
                                        If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                            Arquivo.Write("2")
                                            ' The limit date is the due date minus
                                            ' Nr_Dias_Desconto days. ToInteger receives 0 as its
                                            ' second argument, and with 0 days the limit equals
                                            ' the due date.
                                            Nr_Juros = CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value)
                                            Nr_Juros = CDate(Nr_Juros).AddDays((ToInteger(Nr_Dias_Desconto, 0) * -1))
                                            Arquivo.Write(Format(CDate(Nr_Juros), "ddMMyyyy")) 'Data limite do desconto
                                            If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Then
                                                ' The percentage text is padded to 16 and then loses
                                                ' its dot, leaving 15 characters when the text holds
                                                ' exactly one dot: 5.00 becomes 000000000000500.
                                                Arquivo.Write(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                                            Else
                                                Arquivo.Write(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                                            End If
                                        Else
                                            ' Code 1 sends a money amount: balance times
                                            ' percentage, rounded to 2 places and then written
                                            ' with no decimals.
                                            Arquivo.Write("1")
                                            Nr_Juros = CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value)
                                            Nr_Juros = CDate(Nr_Juros).AddDays((ToInteger(Nr_Dias_Desconto, 0) * -1))
                                            Arquivo.Write(Format(CDate(Nr_Juros), "ddMMyyyy")) 'Data limite do desconto
                                            If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Then
                                                Arquivo.Write(Format(Math.Round(Rst_Boletos.Fields("VL_SALDO").Value * CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString), 2), "000000000000000"))
                                            Else
                                                Arquivo.Write(Format(Math.Round(Rst_Boletos.Fields("VL_SALDO").Value * CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString), 2), "000000000000000"))
                                            End If
                                        End If
                                    Else
                                        ' With no discount, code 0 is followed by a zeroed date
                                        ' and a zeroed value so the field widths are kept.
                                        Arquivo.Write("0")  'Código do Desconto
                                        Arquivo.Write("".PadLeft(8, "0")) 'Data do Desconto
                                        Arquivo.Write("".PadLeft(15, "0")) 'Valor do Desconto
                                    End If
                                    Arquivo.Write("".PadLeft(15, "0")) 'I.O.F
                                    Arquivo.Write("".PadLeft(15, "0")) 'Abatimento
                                    ' The identification field is 25 characters: two spaces,
                                    ' twelve zeros and eleven spaces.
                                    Arquivo.Write("  ".PadRight(14, "0") & Space(11)) 'Identificação do Título na Empresa
                                    ' Protest code in this branch: 8 for a negativado boleto, 1
                                    ' when DS_PROTESTAR is S, otherwise 3.
                                    Arquivo.Write(If(((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True)), If((Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value)) AndAlso (CBool(Rst_Boletos.Fields("X_NEGATIVADO").Value)), "8", If((Rst_Boletos.Fields("DS_PROTESTAR").Value = "S"), "1", "3")), Space(1)))
                                    ' Days are written as two digits, so 5 becomes 05; a value
                                    ' above 99 would produce three digits and widen the line.
                                    Arquivo.Write(Format(CDbl(Nr_Dias_Protesto), "00")) 'Prazo de Protesto
                                    Arquivo.Write("0") 'Código de Baixa / Devolução Fixo "0"
                                    Arquivo.Write(Space(3)) 'Prazo de Baixa/Devolução
                                    Arquivo.Write(If(((Rst_Boletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True) Or (Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True)), "09", Space(2))) 'Código da Moeda / 09 - Real
                                    Arquivo.Write(Nr_Contrato) 'Nr_Contrato = Numero da Caução / "Contrato de Aluguel"
                                    Arquivo.Write(Space(1) & vbNewLine) 'BRANCO
                                    Nr_Linhas_Arquivo += 1
                                Else
                                    ' Document number followed by the two-digit installment,
                                    ' padded on the right to 10: document 1234 with installment 1
                                    ' gives 123401 plus four spaces. PadRight does not shorten, so
                                    ' the pair must fit in 10 characters.
                                    Arquivo.Write((Rst_Boletos.Fields("NR_DOCUMENTO").Value.ToString & Rst_Boletos.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0")).PadRight(10, " ")) 'Numero do Documento + Parcela
                                    Arquivo.Write(Space(5)) 'Branco
                                    Arquivo.Write(CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy")) 'Data do Vencimento
                                    Arquivo.Write(Int(Rst_Boletos.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0")) 'Valor do Titulo
                                    ' Adds to the trailer total the same cents that were just
                                    ' written.
                                    Total_Valor += Int(Rst_Boletos.Fields("VL_SALDO").Value * 100)
                                    Arquivo.Write("00000") 'Agencia Cobradora Fixo 
                                    Arquivo.Write(" ") 'Branco
                                    ' In this branch, species and aceite come from the convenio,
                                    ' while the baixa and alteration branch takes DS_ACEITE from
                                    ' the boleto.
                                    Arquivo.Write(Rst.Fields("CD_ESPECIE").Value.ToString.PadLeft(2, "0")) 'Código da Espécie do Titulo
                                    Arquivo.Write(Rst.Fields("DS_ACEITE").Value) 'Aceite
                                    Arquivo.Write(CDate(Rst_Boletos.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy")) 'Data de Emissão
                                    'Libera ou nao a Impressao do Valor da Multa
                                    If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                        Arquivo.Write(If(CDbl(Pr_Multa) > 0, "2", "3"))
                                    Else
                                        Arquivo.Write(If(CDbl(Pr_Multa) > 0, "1", "3"))
                                    End If
                                    If CDbl(Pr_Juros) > 0 Then
                                        Arquivo.Write(CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value).AddDays((Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)).ToString("ddMMyyyy"))
                                    Else
                                        Arquivo.Write("00000000")
                                    End If
                                    If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                        Arquivo.Write(CDbl(Pr_Juros).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                                    Else
                                        ' When the value is shown, balance times rate is rounded
                                        ' to cents and then written with no decimal places.
                                        Arquivo.Write(Format(Math.Round(Rst_Boletos.Fields("VL_SALDO").Value * CDbl(Pr_Juros), 2), "000000000000000"))
                                    End If
                                    If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Or (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString)) > 0) Then
                                        If Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                            Arquivo.Write("2")
                                            Nr_Juros = CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value)
                                            Nr_Juros = CDate(Nr_Juros).AddDays((ToInteger(Nr_Dias_Desconto, 0) * -1))
                                            Arquivo.Write(Format(CDate(Nr_Juros), "ddMMyyyy")) 'Data limite do desconto
                                            If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Then
                                                Arquivo.Write(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                                            Else
                                                Arquivo.Write(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                                            End If
                                        Else
                                            Arquivo.Write("1")
                                            Nr_Juros = CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value)
                                            Nr_Juros = CDate(Nr_Juros).AddDays((ToInteger(Nr_Dias_Desconto, 0) * -1))
                                            Arquivo.Write(Format(CDate(Nr_Juros), "ddMMyyyy")) 'Data limite do desconto
                                            If (CDbl(FormatDecimalValue(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString)) > 0) Then
                                                Arquivo.Write(Format(Math.Round(Rst_Boletos.Fields("VL_SALDO").Value * CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO").Value.ToString), 2), "000000000000000"))
                                            Else
                                                Arquivo.Write(Format(Math.Round(Rst_Boletos.Fields("VL_SALDO").Value * CDbl(Rst_Boletos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString), 2), "000000000000000"))
                                            End If
                                        End If
                                    Else
                                        Arquivo.Write("0") 'Código do Desconto
                                        Arquivo.Write("".PadLeft(8, "0")) 'Data do Desconto
                                        Arquivo.Write("".PadLeft(15, "0")) 'Valor do Desconto
                                    End If
                                    Arquivo.Write("".PadLeft(15, "0")) 'I.O.F
                                    Arquivo.Write("".PadLeft(15, "0")) 'Abatimento
                                    ' Company identification: CR, the six-digit launch code, the
                                    ' six-digit installment, then 11 spaces. Launch 789 with
                                    ' installment 3 gives CR000789000003 followed by the spaces.
                                    Arquivo.Write($"CR{Rst_Boletos.Fields("CD_LANCAMENTO").Value.ToString.PadLeft(6, "0")}{Rst_Boletos.Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0")}{Space(11)}") 'Identificação do Título na Empresa
                                    ' The protest code is chosen only when there are protest days;
                                    ' with 0 days the title always gets 3.
                                    If CDbl(Nr_Dias_Protesto) > 0 Then
                                        Arquivo.Write(If((Not IsDBNull(Rst_Boletos.Fields("X_NEGATIVADO").Value)) AndAlso (CBool(Rst_Boletos.Fields("X_NEGATIVADO").Value)), "8", If((Rst_Boletos.Fields("DS_PROTESTAR").Value = "S"), "1", "3"))) 'Identificador Protesto de titulo
                                    Else
                                        Arquivo.Write("3")
                                    End If
                                    Arquivo.Write(Format(CDbl(Nr_Dias_Protesto), "00")) 'Prazo de Protesto
                                    ' New titles get baixa code 1 with 000 days, while the baixa
                                    ' and alteration branch writes 0 followed by three spaces.
                                    Arquivo.Write("1") 'Código de Baixa
                                    Arquivo.Write("000") 'Prazo para baixa 
                                    Arquivo.Write("09") 'Código da Moeda 09 - Real
                                    Arquivo.Write("0000000000") 'Numero do Contrato
                                    Arquivo.Write(Space(1) & vbNewLine)
                                End If
                                ' Counts one title and moves the lot sequence on; both branches of
                                ' segment P reach this point.
                                Contador += 1
                                Contador_Reg_Lote += 1
                                Nr_Linhas_Arquivo += 1
                                '
                                ' Segmento Q - Dados do Sacado
                                '
                                Arquivo.Write("748") 'Nr 001 - 003 - Código do Banco   
                                Arquivo.Write("0001") 'Nr 004 - 007 - Código do lote
                                Arquivo.Write("3") 'Nr 008 - 008 - Codigo do Segmento
                                Arquivo.Write(Contador_Reg_Lote.ToString.PadLeft(5, "0")) 'Nr 009 - 013 - Nr Sequencial Registro Lote
                                Arquivo.Write("Q") 'Nr 014 - 014 - Codigo do Segmento do Registro Detalhe 
                                Arquivo.Write(Space(1)) 'Nr 015 - 015 - Branco
                                ' Segments Q, R, S and Y use the convenio's CD_COMANDO, not the
                                ' per-boleto movement code chosen for segment P.
                                Arquivo.Write(Rst.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 2 - Código de Movimento Remessa
                                'Tipo de inscrição do sacado 1 - CPF / 2 - CNPJ
                                'Nr de Inscrição 
                                CPF_CNPJ = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(RemoveAcentos(Rst_Boletos.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString.ToUpper))
                                If Len(CPF_CNPJ) = 14 Then
                                    Arquivo.Write("2")
                                Else
                                    Arquivo.Write("1")
                                End If
                                Arquivo.Write(CPF_CNPJ.PadLeft(15, "0"))
                                '
                                Dim RazaoSocial As String = RemoveAcentos(Rst_Boletos.Fields("DS_ENTIDADE").Value.ToString.ToUpper)
                                ' The name is cut to 40 characters, padded and uppercased, and
                                ' RemoveAcentos keeps it to ASCII-friendly text.
                                Arquivo.Write(RemoveAcentos(RazaoSocial.Substring(0, Math.Min(40, RazaoSocial.Length)).PadRight(40, " ").ToString.ToUpper))
                                ' A non-null billing street switches every address part to the
                                ' billing columns; otherwise the residential columns are used.
                                ' Parts are joined with single spaces, so street RUA A, number 10
                                ' and letter B give RUA A 10 B.
                                If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        DS_Endereco = Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        DS_Bairro = Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value
                                    End If
                                Else
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO").Value) Then
                                        DS_Endereco = Rst_Boletos.Fields("DS_ENDERECO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("NR_NUMERO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_LETRA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_LETRA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_COMPLEMENTO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO").Value) Then
                                        DS_Bairro = Rst_Boletos.Fields("DS_BAIRRO").Value
                                    End If
                                End If
                                'Endereco Sacado
                                Arquivo.Write(RemoveAcentos(DS_Endereco.Substring(0, Math.Min(40, DS_Endereco.Length)).PadRight(40, " ").ToString.ToUpper)) 'Endereco Sacado
                                'BAIRRO SACADO
                                Arquivo.Write(RemoveAcentos(DS_Bairro.Substring(0, Math.Min(15, DS_Bairro.Length)).PadRight(15, " ").ToString.ToUpper)) 'Bairro Sacado
                                'CEP, CIDADE, UF
                                If Not IsDBNull(Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value) Then
                                    Nr_Cep = rgx.Replace(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                                    DS_CIDADE = RemoveAcentos(Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value.ToString.ToUpper)
                                    DS_UF = RemoveAcentos(Rst_Boletos.Fields("DS_UF_COBRANCA").Value.ToString.ToUpper)
                                Else
                                    Nr_Cep = rgx.Replace(Rst_Boletos.Fields("NR_CEP").Value.ToString.Trim, "")
                                    DS_CIDADE = RemoveAcentos(Rst_Boletos.Fields("DS_CIDADE").Value.ToString.ToUpper) 'Cidade
                                    DS_UF = RemoveAcentos(Rst_Boletos.Fields("DS_UF").Value.ToString.ToUpper) 'UF
                                End If
                                ' CEP digits are zero-padded to 8, but a value longer than 8
                                ' digits is not cut.
                                Arquivo.Write(Nr_Cep.PadLeft(8, "0"))
                                Arquivo.Write(DS_CIDADE.Substring(0, Math.Min(15, DS_CIDADE.Length)).PadRight(15, " "))
                                ' Here UF is padded without trimming, while segment Y trims it
                                ' first.
                                Arquivo.Write(DS_UF.PadRight(2, " "))
                                'Dados Avalista
                                If IsNumeric(Rst_Boletos.Fields("CD_AVALISTA").Value) Then
                                    Dim NR_CPFCNPJ_AVALISTA = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(CStr(Rst_Boletos.Fields("NR_CPFCNPJ_AVALISTA").Value))
                                    If Len(NR_CPFCNPJ_AVALISTA) = 14 Then
                                        Arquivo.Write("2")
                                    Else
                                        Arquivo.Write("1")
                                    End If
                                    Arquivo.Write(NR_CPFCNPJ_AVALISTA.PadLeft(15, "0")) 'Número de inscrição (CNPJ / CPF)
                                    Dim DS_AVALISTA As String = RemoveAcentos(Rst_Boletos.Fields("DS_AVALISTA").Value.ToString.ToUpper)
                                    Arquivo.Write(RemoveAcentos(DS_AVALISTA.Substring(0, Math.Min(40, DS_AVALISTA.Length)).PadRight(40, " ").ToString.ToUpper))
                                Else
                                    Arquivo.Write("0") 'Tipo inscricao Sacador Avalista
                                    Arquivo.Write("000000000000000") 'N Inscricao Sacador Avalista
                                    Arquivo.Write(Space(40)) 'Nome Sacador Avalista 
                                End If
                                Arquivo.Write("000") 'Fixo "000"
                                Arquivo.Write(Space(20)) 'Código do Banco Correspondente na Compensação
                                'Nosso número completo do banco correspondente, incluindo o dígito verificador
                                Arquivo.Write(Space(8))
                                ' Ends segment Q; as with every record, both counters advance.
                                Arquivo.Write(vbNewLine)
                                Contador_Reg_Lote += 1
                                Nr_Linhas_Arquivo += 1
                                ' Segment R is written when the entity fine is positive, or when
                                ' the row's PR_MULTA_BOLETO converts to True, which means it is
                                ' non-zero. When segment R is skipped, the following segments take
                                ' the next sequence numbers.
                                If Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 OrElse Rst_Boletos.Fields("PR_MULTA_BOLETO").Value Then
                                    '
                                    ' Segmento R - Desconto 2, Desconto 3, Multa, Mensagem 3 e Mensagem 4
                                    '
                                    Arquivo.Write("748") 'Nr 001 - 003 - Código do Banco
                                    Arquivo.Write("0001") 'Nr 004 - 007 - Código do lote
                                    Arquivo.Write("3") 'Nr 008 - 008 - Codigo do Segmento
                                    Arquivo.Write($"{Contador_Reg_Lote.ToString.PadLeft(5, "0")}") 'Nr 009 - 013 - Nr Sequencial Registro Lote
                                    Arquivo.Write("R") 'Nr 014 - 014 - Codigo do Segmento do Registro Detalhe
                                    Arquivo.Write(" ") 'Nr 015 - 015 - Branco
                                    Arquivo.Write(Rst.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 2 - Código de Movimento Remessa
                                    'Desconto 2
                                    Arquivo.Write("0")
                                    Arquivo.Write("".PadLeft(8, "0"))
                                    Arquivo.Write("".PadLeft(15, "0"))
                                    'Desconto 3
                                    Arquivo.Write("0")
                                    Arquivo.Write("".PadLeft(8, "0"))
                                    Arquivo.Write("".PadLeft(15, "0"))
                                    'Multa
                                    Dim Multa_Sacador As Boolean = CBool(Rst_Boletos.Fields("X_MOSTRAR_VALOR_MULTA").Value)
                                    ' Fine code 2 is followed by the fine date, which is the due
                                    ' date plus NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days.
                                    Arquivo.Write("2")
                                    Dim Nr_da_Multa As Date = CDate(Rst_Boletos.Fields("DT_VENCIMENTO").Value)
                                    Nr_da_Multa = Nr_da_Multa.AddDays(CDbl(Rst_Boletos.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value))
                                    Arquivo.Write(Format(CDate(Nr_da_Multa), "ddMMyyyy"))
                                    Dim MULTA As Double = 0
                                    ' The fine rate is the entity's value when positive, otherwise
                                    ' the convenio's PR_MULTA_BOLETO. DoubleValue receives 0 as
                                    ' its fallback argument.
                                    If DoubleValue(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > 0 Then
                                        MULTA = DoubleValue(Rst_Boletos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
                                    Else
                                        MULTA = DoubleValue(Rst.Fields("PR_MULTA_BOLETO"), 0)
                                    End If
                                    ' With X_MOSTRAR_VALOR_MULTA the fine is sent as money: title
                                    ' value times rate over 100, so 150.00 at 2 gives 3.00.
                                    ' Without it, the rate itself is sent, so 2 gives 2.00. Format
                                    ' uses the current culture's decimal separator, and under a
                                    ' comma culture removing the comma yields 15 digits:
                                    ' 000000000000300 or 000000000000200.
                                    If Multa_Sacador Then
                                        Dim VALOR_DO_TITULO As Decimal = If(Rst_Boletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1", Rst_Boletos.Fields("VL_PARCELA").Value, Rst_Boletos.Fields("VL_SALDO").Value)

                                        Arquivo.Write(Replace(Format((CDbl(VALOR_DO_TITULO) * MULTA) / 100, "0000000000000.00"), ",", ""))
                                    Else
                                        Arquivo.Write(Replace(Format(MULTA, "0000000000000.00"), ",", ""))
                                    End If
                                    Arquivo.Write(Space(10))  'Informação ao Sacado
                                    Arquivo.Write(Space(40)) 'Informação 3
                                    Arquivo.Write(Space(40)) 'Informação 4
                                    Arquivo.Write(Space(20)) 'Brancos
                                    ' Zero-filled and blank trailing fields keep segment R at its
                                    ' full width.
                                    Arquivo.Write("".PadLeft(8, "0"))
                                    Arquivo.Write("".PadLeft(3, "0"))
                                    Arquivo.Write("".PadLeft(5, "0"))
                                    Arquivo.Write("".PadLeft(1, "0"))
                                    Arquivo.Write("".PadLeft(12, "0"))
                                    Arquivo.Write(Space(1)) 'Branco
                                    Arquivo.Write(Space(1)) 'Branco
                                    Arquivo.Write("0")
                                    Arquivo.Write(Space(9)) 'Branco
                                    Contador_Reg_Lote += 1
                                    Arquivo.Write(vbNewLine)
                                    Nr_Linhas_Arquivo += 1
                                End If
                                '
                                ' Segmento S - Mensagens
                                '
                                Arquivo.Write(("748")) 'Nr 001 - 003 - Código do Banco
                                Arquivo.Write(("0001")) 'Nr 004 - 007 - Código do lote
                                Arquivo.Write(("3")) 'Nr 008 - 008 - Codigo do Segmento
                                Arquivo.Write($"{Contador_Reg_Lote.ToString.PadLeft(5, "0")}") 'Nr 009 - 013 - Nr Sequencial Registro Lote
                                Arquivo.Write("S") 'Nr 014 - 014 - Codigo do Segmento do Registro Detalhe
                                Arquivo.Write(" ") 'Nr 015 - 015 - Branco
                                Arquivo.Write(Rst.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 2 - Código de Movimento Remessa
                                Arquivo.Write("1") 'Tipo de Impressão
                                Arquivo.Write("".PadLeft(2, "0"))
                                ' Segment S is written for every boleto. The convenio's DS_OBS is
                                ' right-aligned in 80 characters, and PadLeft does not cut longer
                                ' text.
                                Arquivo.Write(Rst.Fields("DS_OBS").Value.ToString.PadLeft(80, " ")) 'Mensagem
                                Arquivo.Write(Space(60))
                                Arquivo.Write(Space(2))
                                Arquivo.Write(Space(78)) 'BRANCOS
                                Contador_Reg_Lote += 1
                                Arquivo.Write(vbNewLine)
                                Nr_Linhas_Arquivo += 1
                                '
                                ' Segmento Y - Informações
                                '
                                Arquivo.Write("748") 'Nr 001 - 003 - Código do Banco
                                Arquivo.Write("0001") 'Nr 004 - 007 - Código do lote
                                Arquivo.Write("3") 'Nr 008 - 008 - Codigo do Segmento
                                Arquivo.Write($"{Contador_Reg_Lote.ToString.PadLeft(5, "0")}") 'Nr 009 - 013 - Nr Sequencial Registro Lote
                                'Nr 014 - 014 -  Codigo do Segmento do Registro Detalhe
                                'Nr 015 - 015 -  Branco
                                Arquivo.Write("Y")
                                Arquivo.Write(" ")
                                Arquivo.Write(Rst.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0")) 'Nr 016 - 017 - 2 - Código de Movimento Remessa
                                Arquivo.Write("01") 'Nr 018 - 019 - 2 - Identificação do Registro Opcional
                                'Tipo e Nr de Inscrição do Sacado
                                CPF_CNPJ = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rst_Boletos.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString)
                                If Len(CPF_CNPJ) = 14 Then
                                    Arquivo.Write("2")
                                Else
                                    Arquivo.Write("1")
                                End If
                                Arquivo.Write(CPF_CNPJ.PadLeft(15, "0"))
                                Arquivo.Write(RemoveAcentos(RazaoSocial.Substring(0, Math.Min(40, RazaoSocial.Length)).PadRight(40, " ").ToString.ToUpper))
                                ' Makes the same billing-or-residential address choice as segment
                                ' Q, recomputed from the current row.
                                If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        DS_Endereco = Rst_Boletos.Fields("DS_ENDERECO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("NR_NUMERO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_LETRA_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_COMPLEMENTO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        DS_Bairro = Rst_Boletos.Fields("DS_BAIRRO_COBRANCA").Value
                                    End If
                                Else
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_ENDERECO").Value) Then
                                        DS_Endereco = Rst_Boletos.Fields("DS_ENDERECO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("NR_NUMERO").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("NR_NUMERO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_LETRA").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_LETRA").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_COMPLEMENTO").Value) Then
                                        DS_Endereco = DS_Endereco & " " & Rst_Boletos.Fields("DS_COMPLEMENTO").Value
                                    End If
                                    If Not IsDBNull(Rst_Boletos.Fields("DS_BAIRRO").Value) Then
                                        DS_Bairro = Rst_Boletos.Fields("DS_BAIRRO").Value
                                    End If
                                End If
                                'Endereco Sacado
                                Arquivo.Write(RemoveAcentos(DS_Endereco.Substring(0, Math.Min(40, DS_Endereco.Length)).PadRight(40, " ").ToString.ToUpper))
                                'BAIRRO SACADO
                                Arquivo.Write(Space(15)) 'Bairro do Sacado
                                If Not IsDBNull(Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value) Then
                                    Nr_Cep = rgx.Replace(Rst_Boletos.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                                    DS_CIDADE = RemoveAcentos(Rst_Boletos.Fields("DS_CIDADE_COBRANCA").Value.ToString.ToUpper)
                                    ' UF is trimmed before being padded to 2.
                                    DS_UF = RemoveAcentos(Rst_Boletos.Fields("DS_UF_COBRANCA").Value.ToString.ToUpper).Trim
                                Else
                                    Nr_Cep = rgx.Replace(Rst_Boletos.Fields("NR_CEP").Value.ToString.Trim, "")
                                    DS_CIDADE = RemoveAcentos(Rst_Boletos.Fields("DS_CIDADE").Value.ToString.ToUpper) 'Cidade
                                    DS_UF = RemoveAcentos(Rst_Boletos.Fields("DS_UF").Value.ToString.ToUpper).Trim
                                End If
                                Arquivo.Write(Nr_Cep.PadLeft(8, "0"))
                                Arquivo.Write(RemoveAcentos(DS_CIDADE.Substring(0, Math.Min(15, DS_CIDADE.Length)).PadRight(15, " ").ToString.ToUpper))
                                Arquivo.Write(DS_UF.PadRight(2, " "))
                                ' Trailing blanks fill the record out to 240 columns.
                                Arquivo.Write(Space(85))
                                Contador_Reg_Lote += 1
                                Arquivo.Write(vbNewLine)
                                Nr_Linhas_Arquivo += 1
                                ' Moves to the next boleto; the loop ends at EOF.
                                Rst_Boletos.MoveNext()
                            Loop
                            'Fecha RecordSet
                            Rst_Boletos.Close()
                            'Destroi o Objeto
                            Rst_Boletos = Nothing
                        End If
                        ' Counts ahead: this increment accounts for the file trailer, and the one
                        ' after the lot trailer counts the lot trailer itself. With one boleto and
                        ' segment R: header 1, lot header 2, P to Y 3 to 7, here 8, after the lot
                        ' trailer 9, matching the nine lines written.
                        Nr_Linhas_Arquivo += 1
                        ' Counts the lot trailer among the lot's records. One boleto with segment
                        ' R gives lot header 1, five details reaching 6, and the trailer 7.
                        Contador_Reg_Lote += 1
                        '
                        ' Lote Trailer
                        '
                        Arquivo.Write("748") 'Nr 001 - 003 - Código do Banco 
                        Arquivo.Write("0001") 'Nr 004 - 007 - Codigo Lote 0001
                        Arquivo.Write("5") 'Nr 008 - 008 - Tipo de Registro
                        Arquivo.Write(Space(9)) 'Nr 009 - 017 - 9 - BRANCOS
                        ' Lot totals: records, titles and the cents accumulated in Total_Valor.
                        ' Titles of 150.25 and 10.00 give 00000000000016025 over 17 digits.
                        Arquivo.Write((Contador_Reg_Lote.ToString.PadLeft(6, "0"))) 'Quantidade de registros no lote
                        Arquivo.Write((Contador.ToString.PadLeft(6, "0"))) 'Quantidade de Titulos em Carteira
                        Arquivo.Write((Total_Valor.ToString.PadLeft(17, "0"))) 'Valor Total dos Titulos em Carteira (Cobranca Simples)
                        Arquivo.Write("000000") 'Quantidade de Titulos Cobranca Caucionada Fixo Zeros 
                        Arquivo.Write("".PadLeft(17, "0")) 'Valor Total dos Titulos em Carteira (Cobranca Caucionada)
                        Arquivo.Write("000000") 'Quantidade de Titulos Cobranca Descontada
                        Arquivo.Write("".PadLeft(17, "0")) 'Valor Total dos Titulos em Carteira (Cobranca Descontada)
                        Arquivo.Write("000000") 'Numero do Aviso de Lancamento
                        Arquivo.Write("".PadLeft(17, "0")) 'Campo não tratado nesta versão retornar Zeros
                        Arquivo.Write(Space(8)) 'Branco
                        Arquivo.Write(Space(117)) 'Branco 
                        Arquivo.Write(vbNewLine)
                        Nr_Linhas_Arquivo += 1
                        '
                        ' Trailer Arquivo
                        '
                        Arquivo.Write("748") 'Nr 001 - 003 - 3 - Número do Banco
                        Arquivo.Write("9999") 'Nr 004 - 007 - Lote de Serviço
                        Arquivo.Write("9") 'Nr 008 - 008 - 1 - 9 Fixo
                        Arquivo.Write(Space(9)) 'Nr 009 - 017 - 9 - Brancos
                        ' Always one lot, matching the single lot 0001.
                        Arquivo.Write("000001") 'Nr 018 - 023 - Quantidade Total de Lotes
                        Arquivo.Write(Nr_Linhas_Arquivo.ToString.PadLeft(6, "0")) 'Nr 024 - 029 - 6 - Quantidade total de registros no arquivo
                        Arquivo.Write("000000") 'Nr 030 - 035 - 6 - Zeros
                        Arquivo.Write(Space(205)) 'Nr 036 - 240 - 205 - Reservado 
                        Arquivo.Write(vbNewLine)
                        Arquivo.Close()
                    End If
                    'Fecha RecordSet
                    Rst.Close()
                    'Destroi o Objeto
                    Rst = Nothing
                    ' The status text is reset here and again after the success message.
                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()
                    '
                    'Incrementa Proximo Nº Arquivo Remessa
                    '
                    CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {Me.Cd_Convenio}")
                    'Atualiza Todos os Titulos
                    Atualiza_Titulos_Gerados()
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    'Fecha o arquivo aberto
                    If (Not Arquivo Is Nothing) Then
                        Arquivo.Close()
                    End If
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & CStr(MethodBase.GetCurrentMethod().Name), CStr(Me.Name), Nothing)
                End Try
            End If
        End If
    End Sub

#End Region

#End Region

End Class
