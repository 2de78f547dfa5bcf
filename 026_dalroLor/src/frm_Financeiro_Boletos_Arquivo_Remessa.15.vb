' Builds a bank remittance text file made of 400-character fixed-width records, using the boletos
' the current user has staged and the selected convênio's configuration. The method first asks for
' a save path. The dialog starts in the convênio's configured folder, or in a Remessas folder
' beside the executable. It then writes a header from the convênio view, one detail record per
' staged row and a trailer with the record count, the total in cents and the sequence number. A
' staged row flagged for write-off or due-date change becomes an instruction record; any other row
' becomes an entry record. Only after the file is closed does it advance the convênio's remittance
' number and call Atualiza_Titulos_Gerados; errors go to Trata_Erros instead.
Imports System.IO
Imports System.Text
Imports jalneMex
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything runs on the UI thread. Status text changes and Application.DoEvents calls between
    ''' phases let the main form repaint while rows are exported. int_Seq_Lote numbers every record
    ''' in the file, header first, and is advanced once after each record is written.
    ''' </summary>
    Private Sub Gera_Arquivo_Santander()
        Dim rst_Config As New ADODB.Recordset
        Dim str_SQL As String
        Dim rst_RemessaT As New ADODB.Recordset
        Dim rst_Remessa As New ADODB.Recordset
        Dim opn_Arquivo As New SaveFileDialog()

        ' Starts at 1 for the header, so after N detail rows it holds N + 2, the trailer's
        ' sequence. With 3 rows: header 000001, details 000002 to 000004, trailer 000005.
        Dim int_Seq_Lote As Integer = 1
        Dim str_Juros As String = ""
        Dim str_Multa As String = ""
        Dim str_K1 As String = ""
        Dim str_Cedente As String = ""
        ' The convênio code is read from the text box as a Long. The same number filters the
        ' folder lookup, the convênio view and the final counter update.
        Dim int_CD_Empresa As Long = CLng(txt_Convenio.Text)
        Dim int_Total_Linhas As Long = 0
        ' Running total of detail amounts in cents, kept as text and converted back to Double on
        ' each addition. It stays "0" when no detail rows exist.
        Dim str_Total_Remessa As String = "0"

        ' The default Remessas folder is created up front, so the dialog always has an existing
        ' starting folder when the convênio has no configured path.
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        opn_Arquivo.Title = "Arquivo Texto"
        opn_Arquivo.FileName = "remessa.txt"
        opn_Arquivo.Filter = "Texto (*.txt) |*.txt"


        ' Reads the convênio's configured remittance folder. A blank result falls back to the
        ' default folder; a non-blank one is created on demand so the dialog can open there.
        Dim str_Diretorio_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA",
                                                                 "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                 "CD_CONVENIO = " & int_CD_Empresa, "", "")

        If Trim(str_Diretorio_Remessa) <> "" Then
            If Not Directory.Exists(str_Diretorio_Remessa) Then
                Directory.CreateDirectory(str_Diretorio_Remessa)
            End If

            opn_Arquivo.InitialDirectory = str_Diretorio_Remessa
        Else
            opn_Arquivo.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog, or confirming with a blank name, ends the method without touching
        ' the file system or the database.
        If opn_Arquivo.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Trim(opn_Arquivo.FileName) <> "" Then
                ' Append is False, so an existing file at the chosen path is overwritten. ASCII
                ' encoding writes characters outside the ASCII range as question marks, which is
                ' why the address texts below pass through RemoveAcentos first.
                Dim stm_Texto As New StreamWriter(opn_Arquivo.FileName, False, Encoding.ASCII)
                ' The boleto connection and the Boleto object are used here only to compute the
                ' check digit appended to each nosso número.
                Dim bolcnx As Conexao = conexaoBoleto()
                Dim bol As New Boleto(bolcnx)
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."

                    ' Yields to the message loop so the status text repaints before the query
                    ' runs.
                    Application.DoEvents()

                    With rst_Config
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount hold the real row count. The
                        ' empty check below relies on it, and so does the trailer's record count.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The configuration row supplies the header fields. Inside the loop it
                        ' also supplies the fallback rates and days used when an entity leaves its
                        ' own value at zero.
                        str_SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & int_CD_Empresa
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Config, str_SQL)
                        str_SQL = String.Empty

                        ' With no configuration row, the file already created is closed and
                        ' deleted, so no empty remittance is left on disk. Neither the counter
                        ' update nor Atualiza_Titulos_Gerados runs.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            stm_Texto.Close()
                            File.Delete(opn_Arquivo.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."

                            Application.DoEvents()

                            ' Header record. When the account number has at least eight characters
                            ' the pieces add up to 400: 26 fixed, agency 4, convênio 8, account 8,
                            ' branch name 30, bank block 18, date 6, 16 zeros, 275 spaces, three
                            ' zeros and the six-digit sequence.
                            stm_Texto.Write("01REMESSA01COBRANCA       ")
                            stm_Texto.Write(Format(CDbl(rst_Config.Fields("NR_AGENCIA").Value), "0000"))
                            stm_Texto.Write(Format(CDbl(rst_Config.Fields("NR_CONVENIO").Value), "00000000"))
                            stm_Texto.Write(Mid(rst_Config.Fields("NR_CONTACORRENTE").Value, 1, 8))
                            ' The branch name is fitted to exactly 30 characters: longer names are
                            ' cut, shorter ones are padded with spaces on the right.
                            If Len(rst_Config.Fields("DS_FILIAL").Value) > 30 Then
                                stm_Texto.Write(Mid(rst_Config.Fields("DS_FILIAL").Value, 1, 30))
                            Else
                                stm_Texto.Write(rst_Config.Fields("DS_FILIAL").Value & Space(30 - Len(rst_Config.Fields("DS_FILIAL").Value)))
                            End If
                            stm_Texto.Write("033SANTANDER      ")
                            ' The generation date comes from Busca_DataHora_Servidor, not the
                            ' local clock, and is written as day, month and two-digit year.
                            stm_Texto.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                            stm_Texto.Write("0000000000000000")
                            stm_Texto.Write(Space(275))
                            stm_Texto.Write("000")
                            stm_Texto.Write(Format(int_Seq_Lote, "000000") & vbCrLf)
                            ' The header used sequence 1, so detail records start at 2.
                            int_Seq_Lote += 1

                            Dim lst_Arquivo As New List(Of String)
                            ' One 400-character buffer is reused for every detail record. The
                            ' ranges written below run without gaps from 1 to 400, so every
                            ' character of the previous row is overwritten.
                            Dim str_Linha_Det As New String(" "c, 400)
                            Dim str_P1 As String = ""
                            Dim str_P2 As String = ""
                            Dim str_ID_Participante As String = ""
                            Dim str_Documento As String = ""
                            Dim str_Nosso_Numero As String = ""
                            Dim str_Int_Trans As String = ""
                            Dim str_Momento As String = ""
                            Dim str_Move_Dev As String = ""
                            Dim str_Status_R As String = ""
                            Dim str_FCE As String = ""
                            ' str_F1, str_Dias_TRF_CPMF and str_P3 keep these initial values for
                            ' every row. str_13 is reassigned in both branches, so its initial
                            ' value is never written.
                            Dim str_F1 As String = "00"
                            Dim str_Dias_TRF_CPMF As String = "0000000000000"
                            Dim str_RPCE As String = ""
                            Dim str_D1 As String = ""
                            Dim str_Cart_Cob As String = ""
                            Dim str_13 As String = "01"
                            Dim str_IOF As String = ""
                            Dim str_Fator_Venc As String = ""
                            Dim str_J1 As String = ""
                            Dim str_Repos_Z8 As String = ""
                            Dim str_Dias_TRF_Tit As String = ""
                            Dim str_Prot_Pro As String = ""
                            Dim str_P3 As String = "033"
                            Dim str_Abandono As String = ""
                            Dim str_Tipo_Ins_Prot As String = ""
                            Dim str_CBS_Aceite As String = ""
                            Dim str_CCDM As String = ""
                            Dim str_CD As String = ""
                            Dim str_M1 As String = ""
                            Dim str_M2 As String = ""
                            Dim str_Cidade As String = ""
                            Dim str_UF As String = ""
                            Dim str_Val_TIO As String = ""
                            Dim str_DATA_LCDD As String = ""
                            Dim str_Val_CDD As String = ""
                            Dim str_Correcao_TIO As String = ""
                            Dim str_Val_TRF_CPMF As String = ""

                            With rst_RemessaT
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' Rows are filtered by the current user's code, so only titles
                                ' this user staged appear in the file.
                                str_SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_RemessaT, str_SQL)
                                str_SQL = String.Empty

                                ' With no staged rows this block is skipped. int_Total_Linhas
                                ' stays 0 and the trailer is still written, with a count of 000002
                                ' (header and trailer), a zero total and sequence 000002.
                                If rst_RemessaT.RecordCount > 0 Then
                                    ' The company's CPF/CNPJ is taken from the first staged row
                                    ' and stripped of dots, slashes and hyphens. That one value
                                    ' identifies the company on every detail record.
                                    str_Cedente = Replace(rst_RemessaT.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                                    str_Cedente = Replace(str_Cedente, "/", "")
                                    str_Cedente = Replace(str_Cedente, "-", "")

                                    Do While Not .EOF
                                        ' Each rate falls back to the convênio default only when
                                        ' the entity value is zero or negative. For example, an
                                        ' entity fine of 0 with a convênio fine of 2 leaves
                                        ' str_Multa as "2".
                                        If CDbl(rst_RemessaT.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            str_Multa = CStr(rst_RemessaT.Fields("PR_MULTA_BOLETO_ENTIDADE").Value)
                                        Else
                                            str_Multa = CStr(rst_Config.Fields("PR_MULTA_BOLETO").Value)
                                        End If

                                        If CDbl(rst_RemessaT.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            str_Juros = CStr(rst_RemessaT.Fields("PR_JUROS_BOLETO_ENTIDADE").Value)
                                        Else
                                            str_Juros = CStr(rst_Config.Fields("PR_JUROS_BOLETO").Value)
                                        End If

                                        ' str_K1 holds the effective protest days. In entry
                                        ' records it decides whether the protest code is 06 or 00.
                                        If CDbl(rst_RemessaT.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            str_K1 = CStr(rst_RemessaT.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value)
                                        Else
                                            str_K1 = CStr(rst_Config.Fields("NR_DIAS_PROTESTO").Value)
                                        End If

                                        If CDbl(rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            Dim Dia_Desc As String = CStr(rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO").Value)
                                        Else
                                            Dim Dia_Desc As String = CStr(rst_Config.Fields("NR_DIAS_DESCONTO_BOLETO").Value)
                                        End If

                                        ' The status shows the document number padded to eight
                                        ' digits; 42 becomes 00000042.
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rst_RemessaT.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                                        Application.DoEvents()

                                        ' A row flagged for write-off or for due-date change
                                        ' produces an instruction record for an existing title.
                                        ' Any other row produces an entry record that registers a
                                        ' new title.
                                        If rst_RemessaT.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or rst_RemessaT.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                            ' After stripping punctuation, a 14-character company
                                            ' document is coded 02 and any other length 01. The
                                            ' document is then left-padded with zeros to 14
                                            ' positions.
                                            If Len(str_Cedente) = 14 Then str_P1 = "02" Else str_P1 = "01"

                                            str_P2 = str_Cedente.PadLeft(14, CChar("0"))
                                            str_ID_Participante = Format(CDbl(rst_Config.Fields("NR_AGENCIA").Value), "0000")
                                            str_Documento = Utilidades.Preencher(rst_Config.Fields("NR_CONVENIO").Value, 8, False, False)
                                            str_Nosso_Numero = Utilidades.Preencher(rst_Config.Fields("NR_CONTACORRENTE").Value, 8, False, False)
                                            ' Instruction records carry no launch/installment
                                            ' reference. Two spaces, twelve zeros and eleven
                                            ' spaces fill the same 25 positions (38–62) the entry
                                            ' branch uses.
                                            str_Int_Trans = "  000000000000" & Space(11)
                                            ' The nosso número is seven zero-padded digits plus
                                            ' the check digit Boleto.CN_DV computes over the
                                            ' number padded to twelve digits. For example, 1234
                                            ' gives 0001234 plus its digit, eight characters for
                                            ' positions 63–70.
                                            str_Momento = Format(CDbl(rst_RemessaT.Fields("NR_NOSSO_NUMERO").Value), "0000000") & bol.CN_DV(Format(CDbl(rst_RemessaT.Fields("NR_NOSSO_NUMERO").Value), "000000000000"), "033", False, 9)
                                            str_Move_Dev = "000000"
                                            str_Status_R = "0"
                                            ' Zero is formatted the same way the entry branch
                                            ' formats a real fine percentage, so the field has the
                                            ' same width in both branches.
                                            str_FCE = Replace(Format(0.0, "#,##00.00"), ",", "")
                                            str_RPCE = "000000"
                                            str_D1 = Mid(rst_Config.Fields("NR_CARTEIRA").Value, 1, 1)

                                            ' The agency, plus its check digit when that is not
                                            ' Null, fills the five-position field only when the
                                            ' portfolio number starts with 5. Any other first
                                            ' digit writes 00000.
                                            If CDbl(str_D1) = 5 Then str_Cart_Cob = Utilidades.Preencher(rst_Config.Fields("NR_AGENCIA").Value & IIf(Not IsDBNull(rst_Config.Fields("NR_AGENCIA_DV").Value), rst_Config.Fields("NR_AGENCIA_DV").Value, ""), 5, False, False) Else str_Cart_Cob = "00000"

                                            ' The occurrence code comes from GetCodigoOcorrencia,
                                            ' chosen by the write-off flag and the row's convênio,
                                            ' instead of the fixed 01 used for entries.
                                            str_13 = GetCodigoOcorrencia(rst_RemessaT.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rst_RemessaT.Fields("NR_CONVENIO").Value)
                                            str_IOF = "0000000000"

                                            ' The new due date is sent only for a due-date change;
                                            ' a write-off sends 000000.
                                            str_Fator_Venc = IIf(rst_RemessaT.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1", Format(CDate(rst_RemessaT.Fields("DT_VENCIMENTO").Value), "ddMMyy"), "000000")

                                            ' A write-off reports the installment value and a
                                            ' due-date change reports the open balance, both in
                                            ' whole cents truncated by Int. For example, 150.755
                                            ' becomes Int(15075.5) = 15075, written as
                                            ' 0000000015075.
                                            If rst_RemessaT.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                str_Val_TIO = Format(Int(rst_RemessaT.Fields("VL_PARCELA").Value * 100), "0000000000000")
                                            Else
                                                str_Val_TIO = Format(Int(rst_RemessaT.Fields("VL_SALDO").Value * 100), "0000000000000")
                                            End If

                                            str_J1 = "00"
                                            str_Repos_Z8 = " "
                                            str_Abandono = "000000"
                                            str_Tipo_Ins_Prot = "00"
                                            str_Prot_Pro = "00"
                                            str_Dias_TRF_Tit = "0000000000000"
                                            ' The discount limit date and discount value come from
                                            ' the same two helpers in both branches. They take the
                                            ' due date, the account's and the entity's discount
                                            ' percentages and days, and the installment value.
                                            str_DATA_LCDD = DataLimiteConcessaoDescontoSantander(rst_RemessaT.Fields("DT_VENCIMENTO").Value, rst_RemessaT.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value, rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO").Value, rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value)
                                            str_Val_CDD = ValorDescontoConcedidoSantander(rst_RemessaT.Fields("VL_PARCELA").Value,
                                                                   rst_RemessaT.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value,
                                                                   rst_RemessaT.Fields("PR_DESC_BOLETO_ENTIDADE").Value)
                                            str_Correcao_TIO = "0000000000000"
                                            str_Val_TRF_CPMF = "0000000000000"
                                        Else
                                            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                                            ' REGISTRO DE ENTRADA

                                            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                            If Len(str_Cedente) = 14 Then str_P1 = "02" Else str_P1 = "01"

                                            str_P2 = str_Cedente.PadLeft(14, CChar("0"))

                                            str_ID_Participante = Format(CDbl(rst_Config.Fields("NR_AGENCIA").Value), "0000")
                                            str_Documento = Utilidades.Preencher(rst_Config.Fields("NR_CONVENIO").Value, 8, False, False)
                                            str_Nosso_Numero = Utilidades.Preencher(rst_Config.Fields("NR_CONTACORRENTE").Value, 8, False, False)


                                            ' The launch code's length decides how the 12 digits
                                            ' are split: longer than six characters gives 7 launch
                                            ' digits plus a 5-digit installment, otherwise 6 plus
                                            ' 6. Launch 1234567 with installment 3 gives
                                            ' CR123456700003; launch 123 with installment 3 gives
                                            ' CR000123000003. The 11 trailing spaces bring both to
                                            ' 25 characters.
                                            If Trim(rst_RemessaT.Fields("CD_LANCAMENTO").Value).Length > 6 Then
                                                str_Int_Trans = "CR" & Format(CDbl(rst_RemessaT.Fields("CD_LANCAMENTO").Value), "0000000") & Format(CDbl(rst_RemessaT.Fields("NR_PARCELA").Value), "00000") & Space(11)
                                            Else
                                                str_Int_Trans = "CR" & Format(CDbl(rst_RemessaT.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(rst_RemessaT.Fields("NR_PARCELA").Value), "000000") & Space(11)
                                            End If


                                            str_Momento = Format(CDbl(rst_RemessaT.Fields("NR_NOSSO_NUMERO").Value), "0000000") & bol.CN_DV(Format(CDbl(rst_RemessaT.Fields("NR_NOSSO_NUMERO").Value), "000000000000"), "033", False, 9)

                                            str_Move_Dev = "000000"

                                            ' A positive fine sets this flag to 4 and also
                                            ' supplies the fine percentage and its start date.
                                            ' With no fine the flag is 0 and the date is zeros.
                                            If CDbl(str_Multa) > 0 Then
                                                str_Status_R = "4"
                                            Else
                                                str_Status_R = "0"
                                            End If

                                            ' The output depends on the current culture. With a
                                            ' comma decimal separator, 2 formats as 02,00, and
                                            ' removing commas leaves 0200, which fills positions
                                            ' 79–82; 12.5 gives 1250.
                                            str_FCE = Replace(Format(CDbl(str_Multa), "#,##00.00"), ",", "")

                                            If CDbl(str_Multa) > 0 Then
                                                ' The fine applies from the day after the due date,
                                                ' written as ddMMyy. AddDays rolls over month and
                                                ' year ends.
                                                str_RPCE = Format(CDate(rst_RemessaT.Fields("DT_VENCIMENTO").Value).AddDays(1), "ddMMyy")
                                            Else
                                                str_RPCE = "000000"
                                            End If


                                            str_D1 = Mid(rst_Config.Fields("NR_CARTEIRA").Value, 1, 1)

                                            If CDbl(str_D1) = 5 Then str_Cart_Cob = Utilidades.Preencher(rst_Config.Fields("NR_AGENCIA").Value & IIf(Not IsDBNull(rst_Config.Fields("NR_AGENCIA_DV").Value), rst_Config.Fields("NR_AGENCIA_DV").Value, ""), 5, False, False) Else str_Cart_Cob = "00000"
                                            str_13 = "01"
                                            ' The document number, padded to ten digits, goes into
                                            ' positions 111–120.
                                            str_IOF = Format(CDbl(rst_RemessaT.Fields("NR_DOCUMENTO").Value), "0000000000")
                                            str_Fator_Venc = Format(CDate(rst_RemessaT.Fields("DT_VENCIMENTO").Value), "ddMMyy")
                                            ' Entry records always send the open balance in cents,
                                            ' truncated by Int rather than rounded.
                                            str_Val_TIO = Format(Int(rst_RemessaT.Fields("VL_SALDO").Value * 100), "0000000000000")

                                            ' These are the entry-only values: 01 in positions
                                            ' 148–149, the convênio's acceptance flag in position
                                            ' 150, then the emission date.
                                            str_J1 = "01"
                                            str_Repos_Z8 = CStr(rst_Config.Fields("DS_ACEITE").Value)
                                            str_Abandono = Format(rst_RemessaT.Fields("DT_EMISSAO").Value, "ddMMyy")
                                            ' The first instruction code is used only when it is
                                            ' numeric, fitted to two positions; otherwise 00 is
                                            ' sent.
                                            If IsNumeric(rst_Config.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then str_Tipo_Ins_Prot = Utilidades.Preencher(rst_Config.Fields("CD_PRIMEIRA_INSTRUCAO").Value, 2, False, False) Else str_Tipo_Ins_Prot = "00"
                                            ' Protest code 06 is sent when the effective protest
                                            ' days, from the entity or the convênio default, are
                                            ' positive.
                                            If CDbl(str_K1) > 0 Then str_Prot_Pro = "06" Else str_Prot_Pro = "00"
                                            ' The balance is multiplied by the interest rate,
                                            ' rounded to a whole number by Format and padded to 13
                                            ' digits. A balance of 100 with a rate of 2 gives
                                            ' 0000000000200.
                                            str_Dias_TRF_Tit = Format(rst_RemessaT.Fields("VL_SALDO").Value * CDbl(str_Juros), "0000000000000")


                                            str_DATA_LCDD = DataLimiteConcessaoDescontoSantander(rst_RemessaT.Fields("DT_VENCIMENTO").Value, rst_RemessaT.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value, rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO").Value, rst_RemessaT.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value)
                                            str_Val_CDD = ValorDescontoConcedidoSantander(rst_RemessaT.Fields("VL_PARCELA").Value,
                                                                                   rst_RemessaT.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value,
                                                                                   rst_RemessaT.Fields("PR_DESC_BOLETO_ENTIDADE").Value)


                                            str_Correcao_TIO = "0000000000000"
                                            str_Val_TRF_CPMF = "0000000000000"

                                        End If

                                        ' The payer document is cleaned like the company's, so a
                                        ' formatted NN.NNN.NNN/NNNN-NN becomes fourteen digits.
                                        str_CBS_Aceite = Replace(rst_RemessaT.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        str_CBS_Aceite = Replace(str_CBS_Aceite, "/", "")
                                        str_CBS_Aceite = Replace(str_CBS_Aceite, "-", "")

                                        ' Street and district are reset for each row because they
                                        ' are assigned only when their source fields are not Null.
                                        str_CD = ""
                                        str_M1 = ""

                                        ' When a billing street exists, all billing address parts
                                        ' are used; otherwise the registered address is used.
                                        ' Street, number, letter and complement are joined with
                                        ' single spaces, and accents are removed from the text
                                        ' parts.
                                        If Not IsDBNull(rst_RemessaT.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_ENDERECO_COBRANCA").Value) Then str_CD = ((rst_RemessaT.Fields("DS_ENDERECO_COBRANCA").Value.ToString()).Trim).RemoveAcentos()
                                            If Not IsDBNull(rst_RemessaT.Fields("NR_NUMERO_COBRANCA").Value) Then str_CD = str_CD & " " & rst_RemessaT.Fields("NR_NUMERO_COBRANCA").Value
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_LETRA_COBRANCA").Value) Then str_CD = str_CD & " " & rst_RemessaT.Fields("DS_LETRA_COBRANCA").Value
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then str_CD = str_CD & " " & (rst_RemessaT.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim()).RemoveAcentos()
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_BAIRRO_COBRANCA").Value) Then str_M1 = (rst_RemessaT.Fields("DS_BAIRRO_COBRANCA").Value.ToString().Trim()).RemoveAcentos()
                                        Else
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_ENDERECO").Value) Then str_CD = (rst_RemessaT.Fields("DS_ENDERECO").Value.ToString.Trim()).RemoveAcentos()
                                            If Not IsDBNull(rst_RemessaT.Fields("NR_NUMERO").Value) Then str_CD = str_CD & " " & rst_RemessaT.Fields("NR_NUMERO").Value
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_LETRA").Value) Then str_CD = str_CD & " " & rst_RemessaT.Fields("DS_LETRA").Value
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_COMPLEMENTO").Value) Then str_CD = str_CD & " " & (rst_RemessaT.Fields("DS_COMPLEMENTO").Value.ToString.Trim()).RemoveAcentos()
                                            If Not IsDBNull(rst_RemessaT.Fields("DS_BAIRRO").Value) Then str_M1 = (rst_RemessaT.Fields("DS_BAIRRO").Value.ToString().Trim()).RemoveAcentos()
                                        End If

                                        ' The joined address is trimmed and cut to 40 characters,
                                        ' the width of positions 275–314.
                                        str_CD = Microsoft.VisualBasic.Left(Trim(str_CD), 40)

                                        ' Billing city, ZIP and state are used only when both
                                        ' billing city and billing ZIP are present. Otherwise all
                                        ' three come from the registered address, so they always
                                        ' share one source.
                                        If Not IsDBNull(rst_RemessaT.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(rst_RemessaT.Fields("NR_CEP_COBRANCA").Value) Then
                                            ' The ZIP code loses its hyphen and dot and is later
                                            ' split into five and three characters. For example,
                                            ' 12.345-678 becomes 12345678, written as 12345 and
                                            ' 678.
                                            str_M2 = Replace(Trim(rst_RemessaT.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                            str_M2 = Replace(str_M2, ".", "")
                                            str_Cidade = Microsoft.VisualBasic.Left(Trim(rst_RemessaT.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                            str_UF = rst_RemessaT.Fields("DS_UF_COBRANCA").Value.ToString
                                        Else
                                            str_M2 = Replace(Trim(rst_RemessaT.Fields("NR_CEP").Value), "-", "")
                                            str_M2 = Replace(str_M2, ".", "")
                                            str_Cidade = Microsoft.VisualBasic.Left(Trim(rst_RemessaT.Fields("DS_CIDADE").Value), 15)
                                            str_UF = rst_RemessaT.Fields("DS_UF").Value
                                        End If


                                        ' The length is tested before padding because after
                                        ' PadLeft every value has 14 characters: 14 digits means
                                        ' 02, anything else 01.
                                        If Len(str_CBS_Aceite) = 14 Then str_CCDM = "02" Else str_CCDM = "01"

                                        str_CBS_Aceite = str_CBS_Aceite.PadLeft(14, CChar("0"))

                                        Dim str_Nome_Entidade As String = ""
                                        Dim str_Endereco_Cobranca As String = ""
                                        Dim str_Bairro_Cobranca As String = ""
                                        Dim str_Cidade_CEP_Cobranca As String = ""
                                        Dim str_UF_Cobranca As String = ""

                                        ' The entity name is cut or space-padded to exactly 40
                                        ' characters for positions 235–274.
                                        If Len(rst_RemessaT.Fields("DS_ENTIDADE").Value) > 40 Then
                                            str_Nome_Entidade = Mid(rst_RemessaT.Fields("DS_ENTIDADE").Value, 1, 40)
                                        Else
                                            str_Nome_Entidade = rst_RemessaT.Fields("DS_ENTIDADE").Value & Space(40 - Len(rst_RemessaT.Fields("DS_ENTIDADE").Value))
                                        End If

                                        ' Street, district and city are fitted to 40, 12 and 15
                                        ' positions by Utilidades.Preencher before being placed in
                                        ' the record.
                                        str_Endereco_Cobranca = Utilidades.Preencher(str_Endereco_Cobranca, str_CD, 40, True, True)
                                        str_Bairro_Cobranca = Utilidades.Preencher(str_Bairro_Cobranca, str_M1, 12, True, True)
                                        str_Cidade_CEP_Cobranca = Utilidades.Preencher(str_Cidade_CEP_Cobranca, str_Cidade, 15, True, True)
                                        str_UF_Cobranca = str_UF

                                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''

                                        ' POSICIONANDO SOBRE O ARQUIVO

                                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(1, 1, "1")
                                        ' Positions are 1-based and inclusive at both ends, so
                                        ' each value's width must match its range. Record type 1
                                        ' sits at position 1 and the sequence number at 395–400.
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(2, 3, str_P1)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(4, 17, str_P2)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(18, 21, str_ID_Participante)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(22, 29, str_Documento, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(30, 37, str_Nosso_Numero, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(38, 62, str_Int_Trans)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(63, 70, str_Momento)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(71, 76, str_Move_Dev)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(77, 77, Space(1))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(78, 78, str_Status_R)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(79, 82, str_FCE)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(83, 84, str_F1)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(85, 97, str_Dias_TRF_CPMF)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(98, 101, Space(4))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(102, 107, str_RPCE)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(108, 108, str_D1)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(109, 110, str_13, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(111, 120, str_IOF, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(121, 126, str_Fator_Venc)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(127, 139, str_Val_TIO, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(140, 142, str_P3, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(143, 147, str_Cart_Cob, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(148, 149, str_J1, 0, False)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(150, 150, str_Repos_Z8)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(151, 156, str_Abandono)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(157, 158, str_Tipo_Ins_Prot)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(159, 160, str_Prot_Pro)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(161, 173, str_Dias_TRF_Tit)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(174, 179, str_DATA_LCDD)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(180, 192, str_Val_CDD)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(193, 205, str_Correcao_TIO)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(206, 218, str_Val_TRF_CPMF)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(219, 220, str_CCDM)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(221, 234, str_CBS_Aceite)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(235, 274, str_Nome_Entidade)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(275, 314, str_Endereco_Cobranca)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(315, 326, str_Bairro_Cobranca)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(327, 331, Mid(str_M2, 1, 5))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(332, 334, Mid(str_M2, 6, 3))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(335, 349, str_Cidade_CEP_Cobranca)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(350, 351, str_UF_Cobranca)
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(352, 381, Space(30))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(382, 382, Space(1))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(383, 383, "I")
                                        ' Positions 384–385 hold the last character of the account
                                        ' number followed by the account check digit.
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(384, 385, CStr(Microsoft.VisualBasic.Right(CStr(rst_Config.Fields("NR_CONTACORRENTE").Value), 1) & rst_Config.Fields("NR_CONTACORRENTE_DV").Value))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(386, 391, Space(6))
                                        ' The protest days here come straight from the convênio
                                        ' configuration, not from the per-entity value held in
                                        ' str_K1.
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(392, 393, Format(CDbl(rst_Config.Fields("NR_DIAS_PROTESTO").Value), "00"))
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(394, 394, Space(1))
                                        ' The current sequence value numbers this record; it is
                                        ' advanced only after the write below.
                                        str_Linha_Det = str_Linha_Det.PreencherValorNaLinha(395, 400, Format(int_Seq_Lote, "000000"))

                                        ' Each detail record ends with CR LF; the trailer is
                                        ' written without one.
                                        stm_Texto.Write(str_Linha_Det & vbCrLf)

                                        ' For every detail row, the open balance in cents is added
                                        ' to the total, even for instruction rows whose record
                                        ' carries the installment value. A balance of 150.75 adds
                                        ' 15075.
                                        str_Total_Remessa = CStr(CDbl(str_Total_Remessa) + CDbl(Format(Int(rst_RemessaT.Fields("VL_SALDO").Value * 100), "0000000000000")))

                                        int_Seq_Lote = int_Seq_Lote + 1

                                        .MoveNext()
                                    Loop

                                    ' RecordCount is read before Close. Each staged row produced
                                    ' exactly one detail record, so it equals the number of detail
                                    ' records written.
                                    int_Total_Linhas = .RecordCount

                                    .Close()

                                    rst_RemessaT = Nothing
                                End If
                            End With

                            ' Trailer: type 9, a count that includes header and trailer, the total
                            ' in cents over 13 digits, 374 zeros and the sequence, 400 characters
                            ' in all. For example, 3 rows totalling 450.00 give 000005,
                            ' 0000000045000 and sequence 000005.
                            stm_Texto.Write("9")
                            stm_Texto.Write(Format(int_Total_Linhas + 2, "000000"))
                            stm_Texto.Write(Format(CDbl(str_Total_Remessa), "0000000000000"))
                            stm_Texto.Write(StrDup(374, "0"))
                            stm_Texto.Write(Format(int_Seq_Lote, "000000"))
                        End If

                        ' The configuration recordset stays open until here because the loop reads
                        ' fallback values and account fields from it on every row.
                        .Close()

                        rst_Config = Nothing
                    End With

                    ' The file is closed before the database is touched, so the counter and title
                    ' updates only follow a completely written file.
                    stm_Texto.Close()

                    frm_Principal.st_Status.Text = "Pronto."

                    Application.DoEvents()

                    ' Each successful file advances the convênio's remittance number by one. Any
                    ' exception above skips both this update and Atualiza_Titulos_Gerados.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & int_CD_Empresa)

                    ' Called last, so titles are marked only after the file is closed and the
                    ' counter has been advanced.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' On any error the writer is closed to release the file, but the partly
                    ' written file stays at the chosen path and nothing in the database is
                    ' updated. Trata_Erros receives the message tagged with this method's name.
                    stm_Texto.Close()
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If

    End Sub

End Class
