' Builds a fixed-width 400-character bank collection remittance file for one agreement and records
' the run in the database. The agreement entity supplies the file-name prefix and folder. The user
' picks the target file, and the selected installments are stamped with the remittance sequence
' before anything is written. The agreement view row (Rst) stays open while the user's temporary
' remittance rows (rst_Registro) are read, because each detail line falls back to agreement
' defaults. After a header, each row produces one detail line and optionally an NF-e key line,
' then a trailer closes the file. int_Seq_Det numbers every line in writing order, and NR_REMESSA
' is incremented only after the file is closed.
Imports System.IO
Imports System.Text
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assembles the file line by line from consecutive Write calls with no separators. A field
    ''' written with the wrong width therefore shifts every later position on that line.
    ''' </summary>
    Private Sub Gera_Arquivo_Daycoval()

        Dim Sql As String
        Dim Rst As New ADODB.Recordset
        Dim rst_Registro As New ADODB.Recordset
        Dim rst_Cedente As New ADODB.Recordset
        Dim arq_reg As New SaveFileDialog
        ' Running line counter shared by header, details, NF-e lines and trailer. Each line writes
        ' it and then increments it, except the trailer. Example: a header (1) and two details
        ' without NF-e (2, 3) give a trailer numbered 4.
        Dim int_Seq_Det As Int32 = 1
        ' Interpolated directly into the entity filter and both SQL texts below, so it must hold
        ' the numeric agreement code.
        Dim cd_Convenio As Int64
        Dim str_Cedente_Novo_Documento As String = ""
        Dim str_Cedente_Novo_Texto As String = ""
        Dim DS_Endereco As String = ""
        Dim DS_Bairro As String = ""
        Dim DS_CEP As String = ""
        Dim DS_Cidade As String = ""
        Dim DS_Estado As String = ""
        Dim str_CNPJ_CPF As String = ""
        ' These five values are recomputed for each row. A positive entity-level value on the
        ' remittance row wins; otherwise the agreement default from Rst is used.
        Dim str_Juros As String = ""
        Dim str_Multa As String = ""
        Dim str_dias_protesto As String = ""
        Dim str_dias_desconto As String = ""
        Dim Str_PR_Desconto_Boleto As String = ""
        Dim str_Nosso_Numero As String = ""
        Dim mb_Desativar_Juros_Multa As Boolean = False

        cd_Convenio = txt_Convenio.Text.ToLongNew()

        ' Fetched once and reused both in the file name and in the installment UPDATEs, so the
        ' file and the stamped installments carry the same sequence text.
        Dim intSequencialRemessa As String = ObterNumeroSequencialRemessaDaycoval()

        ' When no agreement matches the filter, the null-conditional check below yields Nothing.
        ' The method then shows the message and exits before any dialog or update.
        Dim objConvenioNaBase As Convenio =
            RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Convenio)($"CD_CONVENIO = {cd_Convenio}")

        'Valida se o prefixo do arquivo foi preenchido no convênio.
        If String.IsNullOrWhiteSpace(objConvenioNaBase?.PrefixoArquivoRemessa) Then
            Funcoes.MsgBoxExclamation($"Não há configuração do prefixo do nome do arquivo no convênio '{cd_Convenio}' do 'Banco Daycoval'." &
                                      $"{vbCrLf}" &
                                      $"{vbCrLf}" &
                                      $"Acesse: Financeiro -> Cadastros -> Convênios - Emissão de Boletos")
            Exit Sub
        End If

        ' The default Remessas folder is created even when the agreement has its own folder,
        ' because it is the fallback initial directory.
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        arq_reg.Title = "Arquivo Texto"

        ' Suggested name is prefix, two-digit day, two-digit month and sequence, from the local
        ' clock. Example: prefix "CB" on day 5 of month 3 with sequence "07" gives "CB050307.txt".
        arq_reg.FileName = objConvenioNaBase.PrefixoArquivoRemessa &
                           Format(Now().Day, "00").ToString &
                           Format(Now().Month, "00").ToString &
                           intSequencialRemessa &
                           ".txt"
        arq_reg.Filter = "Texto (*.txt) |*.txt"
        ' A configured agreement folder is created if missing and used as the dialog start; a
        ' blank setting falls back to the application's Remessas folder.
        If Trim(objConvenioNaBase.DescricaoCaminhoRemessa) <> "" Then
            If Not Directory.Exists(objConvenioNaBase.DescricaoCaminhoRemessa) Then
                Directory.CreateDirectory(objConvenioNaBase.DescricaoCaminhoRemessa)
            End If
            arq_reg.InitialDirectory = objConvenioNaBase.DescricaoCaminhoRemessa
        Else
            arq_reg.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog, or confirming with a blank name, leaves the database and disk
        ' untouched.
        If arq_reg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If Trim(arq_reg.FileName) <> "" Then

                ' Item1 and Item2 are parallel lists matched by index: launch code and installment
                ' number. Item2 must have at least as many entries as Item1.
                Dim tplRemessas = ObterNumeroRemessasSelecionadasDaycoval()
                Dim listaMensagensLancamentosDiferencas = tplRemessas.Item1
                Dim listaMensagensTitulo = tplRemessas.Item2

                ' Each selected installment gets its own UPDATE. These run before the writer opens
                ' and before the agreement check, so they persist even when the file is later
                ' deleted or writing fails.
                For i As Int32 = 0 To listaMensagensLancamentosDiferencas.Count - 1
                    Dim cbs As New System.Text.StringBuilder
                    cbs.AppendLine("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
                    cbs.AppendLine($"   SET NR_SEQUENCIAL_REMESSA_DAYCOVAL = {intSequencialRemessa}")
                    cbs.AppendLine($" WHERE CD_LANCAMENTO = {listaMensagensLancamentosDiferencas(i)}")
                    cbs.AppendLine($"   AND NR_PARCELA    = {listaMensagensTitulo(i)}")

                    _contexto.ExecutarComando(cbs.ToString)
                Next

                ' Append is False, so an existing file with the chosen name is overwritten.
                ' With ASCII encoding, any character outside ASCII is written as "?". Accents
                ' are removed from the address parts, the city and DS_ENTIDADE below, but not
                ' from DS_FILIAL.
                Dim obj_Writer = New StreamWriter(arq_reg.FileName, False, Encoding.ASCII)
                ' Everything from reading the agreement to the final updates is inside this Try.
                ' The Catch closes the writer and recordsets and hands the exception to
                ' TratarException.
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."

                    ' Lets the status bar repaint before the query blocks the UI thread; the same
                    ' pattern repeats before each long step.
                    Application.DoEvents()

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' This view row supplies the defaults read for every detail line:
                        ' penalties, interest, protest and discount settings, portfolio, bank
                        ' number, species, acceptance and the NF-e and guarantor flags.
                        Sql = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & cd_Convenio

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty
                        ' With no agreement row nothing is written: the empty file is removed
                        ' and NR_REMESSA and the titles stay as they were.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            obj_Writer.Close()
                            File.Delete(arq_reg.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."

                            Application.DoEvents()

                            'essa parte foi vista no manual das associações de daycoval

                            obj_Writer.Write("0") 'Posição 1 Filler 1
                            ' Header widths are 1+1+7+2+15+20+30+3+15+6+294+6 = 400 characters.
                            ' This holds only if NR_CONVENIO has at most 20 characters and
                            ' NR_BANCO exactly 3, since PadRight pads but never truncates.
                            obj_Writer.Write("1") 'Posição 2 Identificação do ARQ 1
                            obj_Writer.Write("REMESSA") 'Posição 3 Ide do Arquivo Remessa 7
                            obj_Writer.Write("01") 'Posição 10 Código de Serviço 2
                            obj_Writer.Write("COBRANCA       ") 'Posição 12 Identificação de serv 15
                            obj_Writer.Write(.Fields("NR_CONVENIO").Value.PadRight(20, Space(1))) 'Posição 27 Código da Empresa 20
                            ' DS_FILIAL is cut to 30 characters or padded with spaces to 30.
                            ' Example: a 12-character name gets 18 trailing spaces.
                            If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                obj_Writer.Write(Mid(.Fields("DS_FILIAL").Value, 1, 30)) 'Posição  47 Nome da Entidade	30
                            Else
                                obj_Writer.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value))) 'Posição  47 Nome da Entidade	30
                            End If
                            obj_Writer.Write(.Fields("NR_BANCO").Value) 'Posição 77 Código do Banco 3
                            ' The -15 alignment left-justifies the 14-character bank name, adding
                            ' one trailing space.
                            obj_Writer.Write($"{"BANCO DAYCOVAL",-15}") 'Posição  80 Nome Enxugado do Banco. 15
                            ' The generation date comes from Busca_DataHora_Servidor, while the
                            ' file name above uses the local Now, so the two dates can differ.
                            obj_Writer.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy")) 'Posição 95 Data da Geração do Arquivo 6
                            obj_Writer.Write(Space(294)) 'Posição Filler 294
                            ' vbNewLine ends each record with a line break. The sequence is
                            ' formatted as six digits with leading zeros.
                            obj_Writer.Write(Format(int_Seq_Det, "000000") & vbNewLine) 'Posição 395 Número Sequencial
                            int_Seq_Det = int_Seq_Det + 1

                            With rst_Registro
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' Only the current user's staged rows are read, ordered by
                                ' document and then installment, which fixes the order and
                                ' numbering of the detail lines.
                                Sql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " &
                                   Codigo_Usuario & " ORDER BY NR_DOCUMENTO, NR_PARCELA"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Registro, Sql)
                                Sql = String.Empty

                                Dim ls_Cedente_NAO_Restou_Nada As String = ""

                                ' With no staged rows, the file holds only the header and a
                                ' trailer numbered 2, and NR_REMESSA is still incremented below.
                                If .RecordCount > 0 Then
                                    ' The issuer document is taken from the first row only and
                                    ' reused for every detail line. Dots, slashes and hyphens are
                                    ' stripped, so "12.345.678/0001-90" becomes "12345678000190".
                                    str_CNPJ_CPF = .Fields("NR_CPFCNPJ_EMPRESA").Value
                                    str_CNPJ_CPF = Replace(str_CNPJ_CPF, ".", "")
                                    str_CNPJ_CPF = Replace(str_CNPJ_CPF, "/", "")
                                    str_CNPJ_CPF = Replace(str_CNPJ_CPF, "-", "")

                                    While Not .EOF

                                        ' CDbl on a null field raises an exception, which ends
                                        ' generation through the Catch below. Example: entity
                                        ' penalty 0 with agreement penalty 2 yields "2".
                                        If CDbl(rst_Registro.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            str_Multa = rst_Registro.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                        Else
                                            str_Multa = Rst.Fields("PR_MULTA_BOLETO").Value
                                        End If

                                        If CDbl(rst_Registro.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            str_Juros = rst_Registro.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                        Else
                                            str_Juros = Rst.Fields("PR_JUROS_BOLETO").Value
                                        End If

                                        If CDbl(rst_Registro.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            str_dias_protesto = rst_Registro.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                        Else
                                            str_dias_protesto = Rst.Fields("NR_DIAS_PROTESTO").Value
                                        End If

                                        ' Only the discount days and percentage from this group
                                        ' are written, and only by the new-title branch.
                                        If CDbl(rst_Registro.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            str_dias_desconto = rst_Registro.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        Else
                                            str_dias_desconto = Rst.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        End If

                                        If CDbl(rst_Registro.Fields("PR_DESC_BOLETO").Value) > 0 Then
                                            Str_PR_Desconto_Boleto = rst_Registro.Fields("PR_DESC_BOLETO").Value
                                        Else
                                            Str_PR_Desconto_Boleto = Rst.Fields("PR_DESC_BOLETO").Value
                                        End If

                                        ' Guarantees that the day subtraction in the discount date
                                        ' can convert the value to a number.
                                        If Not IsNumeric(str_dias_desconto) Then
                                            str_dias_desconto = "0"
                                        End If

                                        '*************************Imprime Detalhe************************************************
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rst_Registro.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                                        Application.DoEvents()

                                        ' Either flag set to "1" produces an instruction line for
                                        ' an existing title, such as a write-off or a due-date
                                        ' change. Otherwise a registration line for a new title is
                                        ' written. In both branches the leading dot refers to
                                        ' rst_Registro.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" _
                                            Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            'Segmento P (Detalhe) - Tabela BD: SRE_TMP_FINANCEIRO_BOLETOS_REMESSA

                                            obj_Writer.Write("1") 'Posição 1 LiteraL
                                            'Posição 2 e 3 Identificação do Registro Opcional
                                            If Len(str_CNPJ_CPF) = 14 Then
                                                ' "02" is used for 14 digits, the length of a CNPJ;
                                                ' any other length, such as an 11-digit CPF, gets
                                                ' "01".
                                                obj_Writer.Write("02") 'Posição 2 e 3
                                            Else
                                                obj_Writer.Write("01") 'Posição 2 e 3
                                            End If

                                            ' Left-pads with zeros to 14 characters; an 11-digit
                                            ' CPF gains three leading zeros.
                                            obj_Writer.Write(str_CNPJ_CPF.PadLeft(14, "0")) 'Posição 4 Número de Inscrição
                                            obj_Writer.Write(Format(CDbl(Rst.Fields("NR_CARTEIRA").Value), "00")) 'Posição 18 Número da Carteira
                                            obj_Writer.Write("00") 'Posição 20 Código de Agência
                                            obj_Writer.Write("00000000") 'Posição 22 Número da CP
                                            obj_Writer.Write(Space(8)) 'Posição 30 Uso Exclusivo
                                            obj_Writer.Write("  000000000000" & Space(11)) 'Posição 38 a 48 Filler 2
                                            ' Nosso número is padded to 8 digits, so 1234 becomes
                                            ' "00001234". A longer number widens the field and
                                            ' shifts the rest of the line.
                                            obj_Writer.Write(Format(CDbl(rst_Registro.Fields("NR_NOSSO_NUMERO").Value), "00000000")) 'Posição 49 Uso do Assegurado 20
                                            obj_Writer.Write(Space(13)) 'Posição  69 Filler  13
                                            obj_Writer.Write(Space(24)) 'Posição  82 Cod 105 se Carteira 51
                                            obj_Writer.Write("0") 'Posição 95 Código de Moeda

                                            ' GetCodigoOcorrencia receives the write-off flag as
                                            ' Boolean and the agreement number as text, cut to 12
                                            ' characters and right-padded with zeros. For example,
                                            ' 12345 becomes "123450000000".
                                            obj_Writer.Write(GetCodigoOcorrencia(CBool(rst_Registro.Fields("X_GERAR_OCORRENCIA_BAIXA").Value), Mid(CStr(CDbl(Rst.Fields("NR_CONVENIO").Value)), 1, 12).PadRight(12, "0"))) 'Posição 96 e 97 Cod de Ocorrencia, Data Vencimento

                                            obj_Writer.Write("0000000000") 'Posição 104 a 113 Valor

                                            'Instruções Juros e Multa
                                            If rst_Registro.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" _
                                                AndAlso rst_Registro.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                ' A new due date is sent only for a due-date change
                                                ' that is not also a write-off; every other case
                                                ' writes six zeros.
                                                obj_Writer.Write(Format(CDate(rst_Registro.Fields("DT_VENCIMENTO").Value), "ddMMyy")) 'Posição 146 a 151 Data
                                            Else
                                                obj_Writer.Write("000000") 'Posição 146 a 151 Data
                                            End If
                                            ' Amounts are written in cents via Int(value * 100),
                                            ' which drops fractions of a cent. Example: 123.456
                                            ' gives 12345, written as "0000000012345". A write-off
                                            ' sends the installment value; a due-date change sends
                                            ' the balance.
                                            If rst_Registro.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                'No caso de ocorrencia 2 colocar o valor do titulo como no exemplo abaixo
                                                obj_Writer.Write(Format(Int(rst_Registro.Fields("VL_PARCELA").Value * 100), "0000000000000")) 'Posição  153 a 165 valor titulo
                                            Else
                                                'No caso de alterção do vencimento colocar o valor atualizado do titulo.
                                                obj_Writer.Write(Format(Int(rst_Registro.Fields("VL_SALDO").Value * 100), "0000000000000")) 'Posição  153 a 165 valor titulo
                                            End If

                                            ' The remaining instruction-line fields are constant
                                            ' zeros or a blank; nothing from the row or agreement
                                            ' affects them.
                                            obj_Writer.Write("000") '1 136 e 138                     'Banco Cobrador Esse Campo nao e necessario na Remessa
                                            obj_Writer.Write("0000") 'Posição 139 e 142 Agencia depositária
                                            obj_Writer.Write("0") 'Posição  143 DAC Agencia depositária
                                            obj_Writer.Write("00") 'Posição  144 e 145 Espécie do Titulo
                                            obj_Writer.Write(" ") 'Posição 146 Aceite
                                            obj_Writer.Write("000000") 'Posição  147 a 152 Emissão Titulo
                                            obj_Writer.Write("00") 'Posição  153 e 154 Instruções de Protesto
                                            obj_Writer.Write("00") 'Posição  155 e 156 Instruções de Protesto
                                            obj_Writer.Write("0000000000000") 'Posição  157 a 169 Juros de 1 dia a.m.
                                            obj_Writer.Write("000000") 'Posição  170 a 175 Data Limite Desconto
                                            obj_Writer.Write("0000000000000") 'Posição  176 a 188 Valor Desconto
                                            obj_Writer.Write("0000000000000") ' Posição 189 a 201 Valor de IOF
                                            obj_Writer.Write("0000000000000") ' Posição 202 a 214 Valor de Abatimento
                                        Else
                                            'Segmento Q - Tabela BD : SRE_FINANCEIRO_BOLETOS_ENVIO

                                            obj_Writer.Write("1") 'Posição 1 Litera de detalhe
                                            'Posição 2 e 3 Identificação do Registro Opcional
                                            If Len(str_CNPJ_CPF) = 14 Then
                                                obj_Writer.Write("02") 'Posição 2 e 3
                                            Else
                                                obj_Writer.Write("01") 'Posição 2 e 3
                                            End If

                                            obj_Writer.Write(str_CNPJ_CPF.PadLeft(14, "0")) 'Posição 4 Número de Inscrição  14
                                            ' Because of the With block, NR_CONVENIO here comes
                                            ' from the staged row, whereas the header read it from
                                            ' the agreement row.
                                            obj_Writer.Write(.Fields("NR_CONVENIO").Value.PadRight(20, Space(1))) 'Posição 18 Número de Convênio
                                            obj_Writer.Write("CR") 'Posição 38 e 39 Código da ocorrência

                                            ' Control number is a 6-digit launch code, a 6-digit
                                            ' installment and 11 spaces, 23 characters in all.
                                            ' Example: launch 4521, installment 3 gives
                                            ' "004521000003" followed by 11 spaces.
                                            obj_Writer.Write(Format(CDbl(.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "000000") & Space(11)) 'Posição 40 a 62 Número Controle de Acordo // Fatura ano -n parcelas
                                            obj_Writer.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000")) 'Posição 63 a 70 try-dig
                                            obj_Writer.Write(Space(13)) 'Posição 71 esp blank zero
                                            obj_Writer.Write(Space(24)) 'Posição 84 a 93 messagem
                                            ' The format "0" yields one character only for command
                                            ' codes 0 to 9; larger values widen the field.
                                            obj_Writer.Write(Format(CInt(.Fields("CD_COMANDO").Value), "0")) 'Posição95 Código de Moeda

                                            'Posição 96 e 97 Cod de Ocorrencia (01=Titulo nao aceito)
                                            obj_Writer.Write("01")
                                            ' Document number is 7 digits, a hyphen and a 2-digit
                                            ' installment. Example: document 98765, installment 2
                                            ' gives "0098765-02".
                                            obj_Writer.Write(Format(CDbl(.Fields("NR_DOCUMENTO").Value), "0000000") & "-" & Format(CDbl(.Fields("NR_PARCELA").Value), "00"))
                                            obj_Writer.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            obj_Writer.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            ' Bank number and acceptance are written as stored, so
                                            ' their widths depend on the agreement data. The
                                            ' species is zero-padded to two digits.
                                            obj_Writer.Write(Rst.Fields("NR_BANCO").Value)
                                            obj_Writer.Write("0000") 'Posição 118 e 121 Agencia depositária
                                            obj_Writer.Write("0") ' Posição 122 DAC Agencia depositária 1
                                            obj_Writer.Write(Format(CDbl(Rst.Fields("CD_ESPECIE").Value), "00"))
                                            obj_Writer.Write(Rst.Fields("DS_ACEITE").Value)
                                            obj_Writer.Write(Format(rst_Registro.Fields("DT_EMISSAO").Value, "ddMMyy"))
                                            obj_Writer.Write("00") 'Posição  151 e 152 1a Instruções de Protesto
                                            obj_Writer.Write("00") 'Posição  153 e 154 Instruções de Protesto
                                            obj_Writer.Write("0".PadLeft(13, "0")) 'Posição  155 a 167, valor de mora considerar que a outras alternativas as mora agora e dada

                                            ' When the effective discount percentage is positive,
                                            ' the limit date is the due date minus the discount
                                            ' days. The amount is balance times percentage,
                                            ' rounded by Format to 13 digits. Example: balance 200
                                            ' and percentage 2 give "0000000000400".
                                            If CDbl(Str_PR_Desconto_Boleto) > 0 Then
                                                obj_Writer.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(str_dias_desconto) * -1), "ddMMyy")) 'Posição 168 a 173 Data Limite Desconto
                                                obj_Writer.Write(Format(.Fields("VL_SALDO").Value * CDbl(Str_PR_Desconto_Boleto), "0000000000000")) 'Posição 174 a 186 Valor /Perc. desconto
                                            Else
                                                ' No discount writes a zero date and a zero amount
                                                ' of the same widths.
                                                obj_Writer.Write("000000") 'Posição 156 a 161 Data Limite Desconto
                                                obj_Writer.Write("0000000000000") 'Posição 162 a 174 Valor /Perc. Desconto
                                            End If

                                            obj_Writer.Write("0000000000000") 'Posição 188 a 200 Valor do IOF
                                            obj_Writer.Write("0000000000000") 'Posição 201 a 213 Valor do abatimento
                                        End If

                                        '=============  Padronização do endereco nas remessas de todos os bancos
                                        Dim pessoaEndereco As String = ""
                                        ' Reset on every row so one payer's neighborhood cannot
                                        ' carry into the next. CEP, city and state need no reset
                                        ' because both branches below assign them.
                                        DS_Bairro = ""

                                        ' Payer document with punctuation stripped; its length
                                        ' later chooses "01" or "02" the same way as the issuer's.
                                        ls_Cedente_NAO_Restou_Nada = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        ls_Cedente_NAO_Restou_Nada = Replace(ls_Cedente_NAO_Restou_Nada, "/", "")
                                        ls_Cedente_NAO_Restou_Nada = Replace(ls_Cedente_NAO_Restou_Nada, "-", "")

                                        'Endereco do sacado - cliente
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                pessoaEndereco = .Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                DS_Bairro = .Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                pessoaEndereco = .Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("NR_NUMERO").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("DS_LETRA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                pessoaEndereco = pessoaEndereco & " " & .Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                DS_Bairro = .Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos()
                                            End If

                                        End If

                                        ' The address is trimmed and cut to 40 characters, the
                                        ' width of its field.
                                        pessoaEndereco = Strings.Left(Trim(pessoaEndereco), 40)

                                        ' The billing city, CEP and state are used only when both
                                        ' billing city and billing CEP are non-null. This test is
                                        ' independent of the street test above, so street and city
                                        ' can come from different sets.
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                            ' Hyphens and dots are removed, so "01.234-567"
                                            ' becomes "01234567". The CEP is later written without
                                            ' padding, so it must already have 8 digits.
                                            DS_CEP = Replace(Trim(.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                            DS_CEP = Replace(DS_CEP, ".", "")
                                            DS_Cidade = Strings.Left(Trim(.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)
                                            DS_Estado = .Fields("DS_UF_COBRANCA").Value
                                        Else
                                            DS_CEP = Replace(Trim(.Fields("NR_CEP").Value), "-", "")
                                            DS_CEP = Replace(DS_CEP, ".", "")
                                            DS_Cidade = Strings.Left(Trim(.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)
                                            DS_Estado = .Fields("DS_UF").Value

                                        End If


                                        'Posição 134 e 135    Identificação do Registro Opcional
                                        If Len(ls_Cedente_NAO_Restou_Nada) = 14 Then
                                            obj_Writer.Write("02") 'Posição 2 e 3
                                        Else
                                            obj_Writer.Write("01") 'Posição 2 e 3
                                        End If

                                        ' Payer document zero-padded to 14 characters, as for the
                                        ' issuer.
                                        obj_Writer.Write(ls_Cedente_NAO_Restou_Nada.PadLeft(14, "0")) 'Posição 136 a 149   Número de Inscrição (CNPJ)
                                        ' 2- 30 
                                        If Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()) > 30 Then
                                            obj_Writer.Write(Mid(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 30)) 'Posição  150 a 179 Nome do Sacado
                                        Else
                                            obj_Writer.Write(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos() & Space(30 - Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()))) ' Posição 150 a 179
                                        End If

                                        '==========================================================================================================================================================
                                        obj_Writer.Write(Space(10)) 'Posição  180 a 189 Filler
                                        ' Mid caps each text and the negative alignment pads it
                                        ' with spaces: 40 for the address, 12 for the
                                        ' neighborhood. City is padded to 15, while the state is
                                        ' written as stored.
                                        obj_Writer.Write($"{Mid(pessoaEndereco, 1, 40),-40}") 'Posição 190 a 229 Endereço do Sacado
                                        obj_Writer.Write($"{Mid(DS_Bairro, 1, 12),-12}") ' Posição 230 a 241 Bairro do Sacado
                                        obj_Writer.Write(DS_CEP) 'Posição 242 a 249 CEP do Sacado 244 a 248
                                        obj_Writer.Write(DS_Cidade & Space(15 - Len(DS_Cidade))) 'Posição 250 a 254     Cidade do Sacado
                                        obj_Writer.Write(DS_Estado) 'Posição 257 a 258
                                        '===========================================================================================================================================================
                                        If IsNumeric(.Fields("CD_AVALISTA").Value) Then
                                            If Rst.Fields("X_CEDENTE_AVALISTA").Value = 1 Then
                                                obj_Writer.Write($"{Mid(.Fields("DS_CEDENTE_AVALISTA").Value, 1, 30),-30}") ' Posição 259 a 288
                                            Else
                                                obj_Writer.Write($"{Mid(.Fields("DS_AVALISTA").Value, 1, 30),-30}") ' Posição 259 a 288
                                            End If
                                        Else
                                            obj_Writer.Write(Space(30)) ' Posição 259 a 288
                                        End If
                                        obj_Writer.Write(Space(4))
                                        obj_Writer.Write(Space(6)) ' 'Posição 393 Filler (Só alterar quando cod. transmissão em produção - Brancos)
                                        obj_Writer.Write("00") 'Posição 394 Zeros
                                        obj_Writer.Write("0") 'Posição 395 Remessa
                                        ' Ends the detail line and consumes one sequence number,
                                        ' so the optional NF-e line below gets the next one.
                                        obj_Writer.Write(Format(int_Seq_Det, "000000") & vbNewLine) 'Posição 396 a 394 Número Sequencial
                                        int_Seq_Det = int_Seq_Det + 1

                                        'Tag Chave Nfe
                                        If CBool(Rst.Fields("X_GERAR_CHAVE_NFE_ARQUIVO_REMESSA").Value) _
                                           AndAlso Not IsDBNull(rst_Registro.Fields("NR_CHAVE_NFE").Value) Then

                                            obj_Writer.Write("4")

                                            obj_Writer.Write(rst_Registro.Fields("NR_DOCUMENTO").Value.ToString().PadLeft(15, "0"))
                                            ' A missing note value becomes 0. "N2" formats with
                                            ' the current culture's group and decimal marks, and
                                            ' removing commas and dots leaves the amount in cents.
                                            ' Example: 1234.5 gives "123450", padded to
                                            ' "0000000123450".
                                            obj_Writer.Write(DecimalValue(rst_Registro.Fields("VL_NOTA"), 0D).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(13, "0"))

                                            ' An empty note issue date falls back to the title's
                                            ' issue date. This line uses an 8-character ddMMyyyy
                                            ' date, unlike the 6-character dates in the detail
                                            ' lines.
                                            If String.IsNullOrEmpty(rst_Registro.Fields("DT_EMISSAO_NOTA").Value.ToString()) Then
                                                obj_Writer.Write(CDate(rst_Registro.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))
                                            Else
                                                obj_Writer.Write(CDate(rst_Registro.Fields("DT_EMISSAO_NOTA").Value).ToString("ddMMyyyy"))
                                            End If

                                            ' The access key is left-padded with zeros to 44
                                            ' characters.
                                            obj_Writer.Write(rst_Registro.Fields("NR_CHAVE_NFE").Value.ToString().PadLeft(44, "0"))

                                            obj_Writer.Write(Space(313))

                                            obj_Writer.Write(Format(int_Seq_Det, "000000") & vbNewLine)
                                            int_Seq_Det = int_Seq_Det + 1

                                        End If

                                        .MoveNext()

                                    End While
                                    .Close()
                                    rst_Registro = Nothing
                                End If

                            End With

                            ' Trailer is "9", 393 blanks and the current counter, 400 characters.
                            ' Its number equals the total line count including the trailer.
                            obj_Writer.Write("9") 'Posição 1 Identificação do Registro Trailler
                            obj_Writer.Write(Space(393)) 'Posição 2 a 394 Filler Brancos
                            obj_Writer.Write(Format(int_Seq_Det, "000000") & vbNewLine) 'Posição 395 a 400

                        End If

                        ' The agreement recordset stays open until all detail lines are written,
                        ' because each line reads defaults from it.
                        .Close()
                        Rst = Nothing

                    End With

                    ' The writer is closed before the database updates, so the file is complete on
                    ' disk before the counter changes.
                    obj_Writer.Close()

                    '******* Atualizando Títulos *******
                    Atualizar_Menu_Status("Aguarde... Atualizando títulos.")

                    With ConexaoBd.CnBanco

                        Dim cbs As String

                        ' Increments the agreement's remittance counter for this agreement code
                        ' after a successful write, including when no staged rows were found.
                        cbs = "UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS" &
                              " SET NR_REMESSA = NR_REMESSA + 1" &
                              " WHERE CD_CONVENIO = " & cd_Convenio

                        .Execute(cbs)

                        ' Runs after the counter increment and before the success message; an
                        ' exception here is still handled by the Catch below.
                        Call Atualiza_Titulos_Gerados()

                        MsgBoxInformation("Arquivo Gerado com Sucesso!")

                        Atualizar_Menu_Status("Pronto.")

                    End With
                Catch ex As Exception
                    ' On any exception the writer and both recordsets are closed and the partial
                    ' file stays on disk. Only the missing-agreement path deletes the file.
                    obj_Writer.Close()
                    Fechar_Recordset(rst_Registro)
                    Fechar_Recordset(Rst)

                    Call TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
                End Try
            End If
        End If

    End Sub

End Class
