' Builds a fixed-width bank remittance text file for bank code 756 from one convênio and the
' titles staged for the current user. GerarArquivoSicoob240 asks where to save and reads the
' convênio row once for shared header data. It then writes one file header, one lot header, a P
' and a Q segment per title with an optional R segment, a lot trailer and a file trailer. Running
' counters track the record number inside the lot, the title count, the total line count and a
' total in cents, and the trailers report these values. Only after the file is closed does it
' advance the convênio's stored remittance number and call Atualiza_Titulos_Gerados, so the "+1"
' written into both headers matches the stored value on the next run.
Imports System.Data.SqlClient
Imports System.IO
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Cte.Business
Imports Cte.BO

Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.DBO.Transacao


Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
   Inherits Form

#Region "Gerar Arquivo Remessa Sicoob 240"
   ''' <summary>
   ''' Produces the whole remittance file in one pass, each record as a run of Write calls ended by
   ''' vbNewLine, with fields padded or cut to fixed widths. Any exception inside the Try closes the
   ''' writer and reports through Trata_Erros without advancing the remittance number.
   ''' </summary>
   Private Sub GerarArquivoSicoob240()
      Dim mRecordset As New ADODB.Recordset
      Dim RsTitulos_Select As New ADODB.Recordset
      Dim WhSql As String
      Dim RsSqlCliente As New ADODB.Recordset
      Dim mSaveFile As New SaveFileDialog
      ' Counts titles; each title adds one, whatever segments it gets, and the lot trailer reports
      ' it in 6 digits.
      Dim mContador_Lote As Integer = 0
      ' Running record number inside the lot. It starts at 1 for the lot header, numbers each P, Q
      ' and R segment, and ends as the lot trailer's record count.
      Dim mContador_Boletos As Integer = 0
      ' Counts every physical line written, trailers included, and is reported in the file
      ' trailer.
      Dim mContador_Sequencia As Integer = 0
      Dim mcNumMora As String = ""
      Dim mDataProtesto As String
      Dim mDataDesconto As String = ""
      ' Sum of title values in whole cents, so 123.45 adds 12345, which avoids rounding drift
      ' across many titles.
      Dim mContador_Valor_Total_Titulos As Long = 0
      Dim EnderecoSacado As String = ""
      Dim BairroSacado As String = ""
      Dim CepSacado As String = ""
      Dim CidadeSacado As String = ""
      Dim mUf As String = ""
      Dim mcNumConvenio As Long
      Dim ldblValor As Decimal

      Dim mTag As String

      mcNumConvenio = txt_Convenio.Text
      Dim mValor_Desconto As Double = 0

      ' The default Remessas folder is created even when a configured path exists, because it is
      ' the dialog's fallback start folder.
      If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
         System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
      End If

      mSaveFile.Title = "Arquivo Texto"
      mSaveFile.FileName = "remessa.txt"
      mSaveFile.Filter = "Texto (*.txt) |*.txt"

      Dim CaminhoRemessa As String

      ' The convênio's configured output folder, if any, becomes the dialog's starting folder and
      ' is created first so the dialog can open there.
      CaminhoRemessa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")

      If Trim(CaminhoRemessa) <> "" Then

         If Not System.IO.Directory.Exists(CaminhoRemessa) Then
            System.IO.Directory.CreateDirectory(CaminhoRemessa)
         End If

         mSaveFile.InitialDirectory = CaminhoRemessa
      Else
         mSaveFile.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
      End If

      ' Nothing is written unless the user confirms the dialog with a non-blank name.
      If mSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Trim(mSaveFile.FileName) <> "" Then
         ' Opens with append set to False, so an existing file of the same name is overwritten.
         ' ASCII encoding means characters outside ASCII, such as accented letters in names, are
         ' replaced rather than written as is.
         Dim lArquivo As New StreamWriter(mSaveFile.FileName, False, System.Text.Encoding.ASCII)
         Dim Executar As String
         Try


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
            ' Lets the status bar repaint before the database work blocks the UI thread.
            Application.DoEvents()

            'Pesquisa Registro Convenio
            mRecordset.ActiveConnection = ConexaoBd.CnBanco
            mRecordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' One convênio row supplies agency, account, carteira, rates, counters and layout
            ' version for every record below.
            WhSql = String.Format("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", txt_Convenio.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, mRecordset, WhSql)
            ' With no convênio row there is no header data, so the empty file is closed and the
            ' method returns before any counters or database updates.
            If mRecordset.RecordCount = 0 Then
               MsgBox("Nenhum Boleto à Gerar.", vbExclamation, My.Application.Info.Title)
               lArquivo.Close()
               Exit Sub
            Else

               frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
               Application.DoEvents()
               ' Strips every non-digit run, used later to turn a CEP such as "12345-678" into
               ' "12345678".
               Dim mRegex As New Regex("[^0-9]+")
               ' One timestamp is taken so the file header and lot header carry the same date.
               Dim mDataHora As Date = Busca_DataHora_Servidor(4)
               'Header
               mTag = UtilitarioTexto.RemoverFormatacaoCnpjCpf(mRecordset.Fields("NR_CPFCNPJ_FILIAL").Value.ToString)
               lArquivo.Write("756")
               lArquivo.Write("0000")
               lArquivo.Write("0")
               lArquivo.Write(Space(9))
               ' Registration type is decided by length only, so a 14-character result gives "2"
               ' and anything else gives "1".
               If Len(mTag) = 14 Then
                  lArquivo.Write("2")
               Else
                  lArquivo.Write("1")
               End If


               ' The file header holds the document in 14 digits; the lot header below uses 15.
               lArquivo.Write(mTag.PadLeft(14, "0"))

               ' The leader convênio number fills a 20-position field: it is cut to 20 characters
               ' or padded right with spaces, and an empty result gives 20 spaces.
               Dim mcConvenio_Lider = retornarValorConsulta(Of String)($"SELECT NR_CONVENIO_LIDER FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {txt_Convenio.Text}", "", False)

               If mcConvenio_Lider <> "" Then
                  lArquivo.Write(mcConvenio_Lider.Substring(0, Math.Min(20, mcConvenio_Lider.Length)).PadRight(20, " "))
               Else
                  lArquivo.Write(Space(20))
               End If

               ' Agency is padded to 5 and account to 12 digits. The DV fields in between are
               ' written as stored without padding, so each must hold exactly one character for
               ' the later columns to stay aligned.
               lArquivo.Write(mRecordset.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
               lArquivo.Write(mRecordset.Fields("NR_AGENCIA_DV").Value)
               lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"))
               lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE_DV").Value)
               lArquivo.Write("0") 'DV Verificador

               ' The branch name is cut to 30 characters or padded with spaces, and is reused in
               ' the lot header.
               Dim mNomeFilial As String = mRecordset.Fields("DS_FILIAL").Value.ToString
               lArquivo.Write(mNomeFilial.Substring(0, Math.Min(30, mNomeFilial.Length)).PadRight(30, " "))
               lArquivo.Write("SICOOB".PadRight(30, " "))
               lArquivo.Write(Space(10))
               ' Written directly after the 10 blank positions; it precedes the generation date
               ' and time.
               lArquivo.Write("1")
               lArquivo.Write(mDataHora.ToString("ddMMyyyy"))
               lArquivo.Write(mDataHora.ToString("HHmmss"))

               ' Remittance sequence is the stored NR_REMESSA plus one, in 6 digits; the stored
               ' value is only raised after the file is complete, so a failed run reuses the same
               ' number.
               lArquivo.Write((mRecordset.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(6, "0"))
               ' Layout version is written as stored, with no padding.
               lArquivo.Write(mRecordset.Fields("NR_VERSAO_LAYOUT").Value)
               lArquivo.Write("00000")
               lArquivo.Write(Space(20))
               lArquivo.Write(Space(20))
               ' Ends the file header; vbNewLine writes CR+LF after each record.
               lArquivo.Write(Space(29) & vbNewLine)

               ' Counts the file header line.
               mContador_Sequencia += 1

               'Header Lote
               lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
               lArquivo.Write("0001") 'Lote de Serviço
               lArquivo.Write("1") 'Tipo de Registro
               lArquivo.Write("R") 'Tipo de Operação
               lArquivo.Write("01") 'Tipo de Serviço
               lArquivo.Write(Space(2)) 'Uso Exclusivo FEBRABAM/CNAB
               lArquivo.Write("040") ' Versão do layout do lote
               lArquivo.Write(Space(1)) ' Uso Exclusivo FEBRABAM/CNAB

               ' Counts the lot header as record 1 of the lot. This is why the first P segment
               ' carries sequence 00001 after the pre-increment below is skipped, and why the lot
               ' trailer's total includes the lot header.
               mContador_Boletos += 1

               If Len(mTag) = 14 Then
                  lArquivo.Write("2")
               Else
                  lArquivo.Write("1")
               End If

               ' Same CNPJ/CPF choice as the file header, but the lot header's field is 15 digits
               ' wide.
               lArquivo.Write(mTag.PadLeft(15, "0"))

               'Quando as 20 posições, parametrizadas na opção 02.05.57, não forem preenchidas as informações são brancos (parametrização para peça).
               If mcConvenio_Lider <> "" Then
                  lArquivo.Write(mcConvenio_Lider.Substring(0, Math.Min(20, mcConvenio_Lider.Length)).PadRight(20, " "))
               Else
                  lArquivo.Write(Space(20))
               End If

               lArquivo.Write(mRecordset.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
               lArquivo.Write(mRecordset.Fields("NR_AGENCIA_DV").Value)
               lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"))
               lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE_DV").Value)
               lArquivo.Write(" ") 'Brancos
               lArquivo.Write(mNomeFilial.Substring(0, Math.Min(30, mNomeFilial.Length)).PadRight(30, " "))
               lArquivo.Write(Space(40)) 'Uso Exclusivo
               lArquivo.Write(Space(40)) 'Uso Exclusivo
               ' The same next remittance number as the file header, here padded to 8 digits.
               lArquivo.Write((mRecordset.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(8, "0"))
               lArquivo.Write(mDataHora.ToString("ddMMyyyy"))
               ' Eight zeros stand in the date field that follows the generation date.
               lArquivo.Write("00000000")
               lArquivo.Write(Space(2)) 'Uso Exclusivo FEBRABAM/CNAB
               lArquivo.Write(Space(31) & vbNewLine) 'Uso Exclusivo FEBRABAM/CNAB

               ' Counts the lot header line.
               mContador_Sequencia += 1

               Dim mCD_GERAR_OCORRENCIA_JUROS As String = ""
               Dim mCd_Mora_Juros As String = ""

               RsTitulos_Select.ActiveConnection = ConexaoBd.CnBanco
               RsTitulos_Select.CursorLocation = ADODB.CursorLocationEnum.adUseClient

               'Pesquisa Itens
               WhSql = String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario)
               ' Staged titles are selected per user, so two users generating remittances do not
               ' pick up each other's titles.
               Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTitulos_Select, WhSql)

               Dim mcNum_Cpf_Cnpj As String = ""

               ' With no titles the loop is skipped, but the lot header and both trailers are
               ' still written, giving a lot with 2 records and zero titles.
               If RsTitulos_Select.RecordCount > 0 Then

                  Dim mcNumTitulo As String = 0
                  Dim mCd_Zero As String = ""

                  ' Per title, a value from the title row wins over the convênio default only when
                  ' it is greater than zero; zero or less falls back to the convênio.
                  While Not RsTitulos_Select.EOF
                     'Codigo de Mora
                     If CDbl(RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                        mCd_Mora_Juros = RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                     Else
                        mCd_Mora_Juros = mRecordset.Fields("PR_MULTA_BOLETO").Value
                     End If
                     mCd_Mora_Juros = Format(CDbl(mCd_Mora_Juros), "Standard")

                     'Codigo de Juros
                     If CDbl(RsTitulos_Select.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                        mCD_GERAR_OCORRENCIA_JUROS = RsTitulos_Select.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                     Else
                        mCD_GERAR_OCORRENCIA_JUROS = mRecordset.Fields("PR_JUROS_BOLETO").Value
                     End If

                     ' Protest days also follow the title-over-convênio rule; for example, title 0
                     ' and convênio 5 gives 5, written later as "05".
                     If CDbl(RsTitulos_Select.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                        mcNumMora = RsTitulos_Select.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                     Else
                        mcNumMora = mRecordset.Fields("NR_DIAS_PROTESTO").Value
                     End If

                     'Caso o Campo ‘X_NEGATIVADO’, estiver igual a ‘true’ 
                     'e o campo ‘NR_DIAS_NEGATIVAR’, estiver maior que ‘0(Zero)’, 
                     'os dias do protesto constará o valor constante no campo ‘NR_DIAS_NEGATIVAR’. 
                     'Caso contrário, o preenchimento anterior se manterá.

                     If Not IsDBNull(RsTitulos_Select.Fields("X_NEGATIVADO").Value) _
                        AndAlso CBool(RsTitulos_Select.Fields("X_NEGATIVADO").Value) Then
                        If Not IsDBNull(RsTitulos_Select.Fields("NR_DIAS_NEGATIVAR").Value) _
                           AndAlso CInt(RsTitulos_Select.Fields("NR_DIAS_NEGATIVAR").Value) > 0 Then
                           mcNumMora = RsTitulos_Select.Fields("NR_DIAS_NEGATIVAR").Value
                        End If
                     End If

                     ' Discount days are later subtracted from the due date to get the discount
                     ' limit date.
                     If CDbl(RsTitulos_Select.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                        mDataDesconto = RsTitulos_Select.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                     Else
                        mDataDesconto = mRecordset.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                     End If

                     'Se for Carteira Caução
                     If mRecordset.Fields("NR_CARTEIRA").Value = "3" Then 'Carteria Caução
                        mCd_Zero = mRecordset.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Substring(0, Math.Min(10, mRecordset.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Length)).PadLeft(10, "0")
                     Else
                        mCd_Zero = "".PadLeft(10, "0")
                     End If

                     ' Shows the document number formatted to 8 digits, e.g. 123 becomes
                     ' "00000123".
                     frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(RsTitulos_Select.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                     'Segmento P
                     lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
                     lArquivo.Write("0001") 'Lote de Serviço
                     lArquivo.Write("3") 'Tipo de Registro
                     ' Record number inside the lot in 5 digits; the first title's P segment gets
                     ' 00001 because the lot header took 1 and the counter is raised after each
                     ' segment.
                     lArquivo.Write(mContador_Boletos.ToString.PadLeft(5, "0")) 'Numero Sequencial do Registro no Lote
                     lArquivo.Write("P") 'Codigo do Segmento do Registro Detalhe
                     lArquivo.Write(Space(1)) 'Uso Exclusivo FEBRABAM/CNAB

                     ' Movement code, 2 digits: a write-off flag of "1" uses the write-off
                     ' command, an alteration flag uses the due-date change command, and otherwise
                     ' the title's normal registration command is used.
                     If RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                        lArquivo.Write(RsTitulos_Select.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"))
                     ElseIf RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" _
                        Or RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True Then
                        lArquivo.Write(RsTitulos_Select.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"))
                     Else
                        lArquivo.Write(RsTitulos_Select.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))

                     End If

                     lArquivo.Write(mRecordset.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
                     lArquivo.Write(mRecordset.Fields("NR_AGENCIA_DV").Value)
                     lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"))
                     lArquivo.Write(mRecordset.Fields("NR_CONTACORRENTE_DV").Value)
                     lArquivo.Write(Space(1)) 'Brancos

                     ' When the convênio does not generate the nosso número, 0 is written, which
                     ' pads to ten zeros.
                     If mRecordset.Fields("X_GERANOSSONUMERO").Value = False Then
                        mcNumTitulo = 0
                     Else
                        Dim l_Conexao As jalneMex.Conexao = conexaoBoleto()
                        Dim l_Boleto As jalneMex.Boleto = New jalneMex.Boleto(l_Conexao)

                        ' A 7-character contract number means NR_NOSSO_NUMERO is sent as stored.
                        ' Otherwise a check digit from l_Boleto.CN_DV is appended, computed over
                        ' agency (4 digits), convênio (10 digits) and nosso número (7 digits), a
                        ' 21-digit string.
                        If Busca_Campo_Tabela("", "", "NR_CONTRATO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & mRecordset.Fields("CD_CONVENIO").Value, "", "").Length = 7 Then
                           mcNumTitulo = RsTitulos_Select.Fields("NR_NOSSO_NUMERO").Value
                        Else
                           mcNumTitulo = RsTitulos_Select.Fields("NR_NOSSO_NUMERO").Value &
                              l_Boleto.CN_DV(Format(CDbl(RsTitulos_Select.Fields("NR_AGENCIA").Value), "0000") &
                                 Format(CDbl(RsTitulos_Select.Fields("NR_CONVENIO").Value), "0000000000") &
                                 Format(CDbl(RsTitulos_Select.Fields("NR_NOSSO_NUMERO").Value), "0000000"), "756", False, 4)
                        End If
                     End If

                     ' Left-padded to 10, followed by the 2-digit installment.
                     lArquivo.Write(mcNumTitulo.PadLeft(10, "0"))
                     lArquivo.Write(RsTitulos_Select.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"))

                     ' Carteira 3 is written as "03"; every other carteira is sent as "01".
                     lArquivo.Write(If(mRecordset.Fields("NR_CARTEIRA").Value = 3, Format(mRecordset.Fields("NR_CARTEIRA").Value, "00"), "01"))
                     lArquivo.Write("4")

                     lArquivo.Write(Space(5))

                     'DAC
                     lArquivo.Write(mRecordset.Fields("NR_CARTEIRA").Value.ToString.Substring(0, 1))

                     lArquivo.Write("0")
                     lArquivo.Write(" ")

                     'Codigo do Responsavel
                     If retornarValorConsulta(Of Boolean)($"SELECT X_BANCO_EMITE_BOLETO FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {txt_Convenio.Text}", False, False) Then
                        lArquivo.Write("1")
                     Else
                        lArquivo.Write("2")
                     End If
                     lArquivo.Write("2")

                     ' Write-off and due-date-change titles take this branch, which fills the
                     ' document-number field with 15 zeros. A new registration goes to the Else
                     ' branch, which sends document and installment instead.
                     If RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                        lArquivo.Write("".PadLeft(15, "0"))
                        ' A due date is sent only for a pure due-date change (alteration "1" and
                        ' write-off "0"); a write-off sends eight zeros.
                        If RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" _
                           AndAlso RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                           lArquivo.Write(CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                        Else
                           lArquivo.Write("00000000")
                        End If

                        ' Write-off sends the full installment value and a change sends the open
                        ' balance, both in cents with 15 digits. For example, 123.45 becomes
                        ' "000000000012345".
                        If RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                           lArquivo.Write(Int(RsTitulos_Select.Fields("VL_PARCELA").Value * 100).ToString.PadLeft(15, "0"))
                           ' Kept in ldblValor so the same amount feeds the cents total and,
                           ' below, the fine value when it is shown as an amount.
                           ldblValor = RsTitulos_Select.Fields("VL_PARCELA").Value

                        Else
                           lArquivo.Write(Int(RsTitulos_Select.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"))
                           ldblValor = RsTitulos_Select.Fields("VL_SALDO").Value

                        End If
                        ' Totals are kept as whole cents in a Long.
                        mContador_Valor_Total_Titulos = mContador_Valor_Total_Titulos + Int(ldblValor * 100)

                        ' In this branch species is zeroed, unlike the Else branch, which uses the
                        ' convênio's CD_ESPECIE.
                        lArquivo.Write("00000") 'Especie
                        lArquivo.Write(Space(1))
                        lArquivo.Write("00")

                        ' Acceptance and issue date are filled only when one of the flags compares
                        ' equal to True; otherwise a blank and eight zeros keep the widths.
                        lArquivo.Write(If(RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, RsTitulos_Select.Fields("DS_ACEITE").Value, Space(1))) 'Aceite

                        lArquivo.Write(If(RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, CDate(RsTitulos_Select.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"), "00000000"))


                        'Multa
                        If RsTitulos_Select.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then 'Moeda
                           lArquivo.Write(If(CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0, "2", "0"))
                        Else
                           lArquivo.Write(If(CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0, "1", "0"))
                        End If
                        If CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0 Then
                           ' Charge date is the due date plus NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO
                           ' days.
                           lArquivo.Write(CDate((RsTitulos_Select.Fields("DT_VENCIMENTO").Value)).AddDays(CDbl(RsTitulos_Select.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)).ToString("ddMMyyyy"))
                        Else
                           lArquivo.Write("00000000") 'Juros Multa
                        End If

                        'Valor
                        If RsTitulos_Select.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then 'Moeda
                           ' The rate is formatted with two decimals and every comma and dot is
                           ' removed, so 2 becomes "2.00", then "200", then "000000000000200".
                           ' Thousand separators are dropped as well.
                           lArquivo.Write(CDbl(mCD_GERAR_OCORRENCIA_JUROS).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                        Else
                           'Percentual Multa Juros(Cd_Mora_Juros)
                           lArquivo.Write(Format(ldblValor * mCD_GERAR_OCORRENCIA_JUROS, "000000000000000")) 'Valor Multa
                        End If


                        'Desconto
                        If CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO").Value.ToString)) > 0 _
                           Or CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString)) > 0 Then
                           lArquivo.Write("2")

                           mDataProtesto = CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value)
                           ' Discount limit date is the due date moved back by the chosen discount
                           ' days; ToInteger falls back to 0, which keeps the due date itself.
                           mDataProtesto = CDate(mDataProtesto).AddDays(ToInteger(mDataDesconto, 0) * -1)

                           lArquivo.Write(Format(CDate(mDataProtesto), "ddMMyyyy"))
                           If CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO").Value.ToString)) > 0 Then
                              ' The title's own percentage wins over the current-account
                              ' percentage. The value is zero-padded before dots are removed.
                              lArquivo.Write(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                           Else
                              lArquivo.Write(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString).PadLeft(16, "0").Replace(".", ""))
                           End If
                        Else
                           ' No discount gives code "0", eight zeros for the date and 15 zeros for
                           ' the value, keeping the record width.
                           lArquivo.Write("0")
                           lArquivo.Write("".PadLeft(8, "0"))
                           lArquivo.Write("".PadLeft(15, "0"))
                        End If

                        'IOF (Seguradoras) / Abatimento
                        lArquivo.Write("".PadLeft(15, "0"))
                        'Valor Abatimento
                        lArquivo.Write("".PadLeft(15, "0"))
                        ' Two spaces padded right with zeros make a 14-character text, two blanks
                        ' then 12 zeros, and 11 spaces follow, filling 25 positions.
                        lArquivo.Write("  ".PadRight(14, "0") & Space(11)) 'Uso da Empresa

                        'Tipo Protesto / Codigo de Protesto
                        lArquivo.Write(If(RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or
                                          RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True,
                                          If(Not IsDBNull(RsTitulos_Select.Fields("X_NEGATIVADO").Value) AndAlso CBool(RsTitulos_Select.Fields("X_NEGATIVADO").Value),
                                             "8",
                                             If(RsTitulos_Select.Fields("DS_PROTESTAR").Value = "S", "1", "3")),
                                          Space(1)))

                        ' Protest days in two digits, e.g. 5 gives "05".
                        lArquivo.Write(Format(CDbl(mcNumMora), "00"))
                        lArquivo.Write("0")
                        lArquivo.Write(Space(3))
                        lArquivo.Write(If(RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or
                                          RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True,
                                          "09", Space(2)))
                        ' The caução contract number or ten zeros chosen before the segment
                        ' started.
                        lArquivo.Write(mCd_Zero)
                        lArquivo.Write(Space(1) & vbNewLine)

                     Else
                        ' Document number in 13 digits plus installment in 2 form a 15-position
                        ' field, e.g. document 123, installment 1 gives "000000000012301".
                        lArquivo.Write(RsTitulos_Select.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(13, "0") &
                                       RsTitulos_Select.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"))
                        lArquivo.Write(CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))

                        ' Open balance in cents, 15 digits; the same cents amount is added to the
                        ' lot total so the trailer sum matches the detail records.
                        lArquivo.Write(Int(RsTitulos_Select.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"))
                        mContador_Valor_Total_Titulos += Int(RsTitulos_Select.Fields("VL_SALDO").Value * 100)

                        lArquivo.Write("00000")
                        lArquivo.Write(" ")
                        ' A new registration takes species and acceptance from the convênio row,
                        ' not from the title.
                        lArquivo.Write(mRecordset.Fields("CD_ESPECIE").Value.ToString.PadLeft(2, "0"))
                        lArquivo.Write(mRecordset.Fields("DS_ACEITE").Value)
                        lArquivo.Write(CDate(RsTitulos_Select.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))

                        'Multa
                        If RsTitulos_Select.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then 'Moeda
                           lArquivo.Write(If(CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0, "2", "0"))
                        Else
                           lArquivo.Write(If(CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0, "1", "0"))
                        End If
                        If CDbl(mCD_GERAR_OCORRENCIA_JUROS) > 0 Then
                           lArquivo.Write(CDate((RsTitulos_Select.Fields("DT_VENCIMENTO").Value)).AddDays(CDbl(RsTitulos_Select.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)).ToString("ddMMyyyy"))
                        Else
                           lArquivo.Write("00000000") 'Juros Multa
                        End If

                        'Valor
                        If RsTitulos_Select.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then 'Moeda
                           lArquivo.Write(CDbl(mCD_GERAR_OCORRENCIA_JUROS).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(15, "0"))
                        Else
                           'Percentual Multa Juros(Cd_Mora_Juros)
                           lArquivo.Write(Format(RsTitulos_Select.Fields("VL_SALDO").Value * CDbl(mCD_GERAR_OCORRENCIA_JUROS), "000000000000000")) 'Valor Multa
                        End If

                        'Desconto
                        If CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO").Value.ToString)) > 0 _
                           Or CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString)) > 0 Then
                           ' A new registration with a discount writes code "1" and the limit date
                           ' is the due date minus the discount days.
                           mDataProtesto = CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value)
                           mDataProtesto = CDate(mDataProtesto).AddDays(ToInteger(mDataDesconto, 0) * -1)
                           lArquivo.Write("1")
                           lArquivo.Write(CDate(mDataProtesto).ToString("ddMMyyyy"))
                           If CDbl(FormatDecimalValue(RsTitulos_Select.Fields("PR_DESC_BOLETO").Value.ToString)) > 0 Then
                              ' Discount amount is the installment value times the percentage over
                              ' 100, rounded to two places; for example, 200.00 at 2.5 gives 5.00
                              ' before it is formatted into 15 positions.
                              mValor_Desconto = Math.Round(RsTitulos_Select.Fields("VL_PARCELA").Value * (RsTitulos_Select.Fields("PR_DESC_BOLETO").Value / 100), 2)
                              lArquivo.Write(FormatDecimalValue(Format(CDbl(mValor_Desconto), "#0.00").ToString).Replace(".", "").PadLeft(15, "0"))
                           Else
                              ' The same calculation using the current-account percentage when the
                              ' title's own percentage is zero.
                              mValor_Desconto = Format(Math.Round(RsTitulos_Select.Fields("VL_PARCELA").Value * (RsTitulos_Select.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100), 2), "#0.00")
                              lArquivo.Write(FormatDecimalValue(Format(CDbl(mValor_Desconto), "#0.00").ToString).Replace(".", "").PadLeft(15, "0"))
                           End If
                        Else
                           lArquivo.Write("0")
                           lArquivo.Write("".PadLeft(8, "0"))
                           lArquivo.Write("".PadLeft(15, "0"))
                        End If

                        'IOF (Seguradoras) / Abatimento
                        lArquivo.Write("".PadLeft(15, "0"))
                        'Valor Abatimento
                        lArquivo.Write("".PadLeft(15, "0"))

                        ' Company-use field of 25 positions: "CR", then the entry code in 8
                        ' digits, then the installment in 6 digits, then 9 spaces. For example,
                        ' entry 42 with installment 3 gives "CR00000042000003" followed by the
                        ' blanks.
                        lArquivo.Write($"CR{RsTitulos_Select.Fields("CD_LANCAMENTO").Value.ToString.PadLeft(8, "0")}{RsTitulos_Select.Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0")}{Space(9)}")
                        ' With positive protest days the code is "8", "1" or "3" as in the other
                        ' branch; with zero days "3" is forced.
                        If CDbl(mcNumMora) > 0 Then
                           lArquivo.Write(If(Not IsDBNull(RsTitulos_Select.Fields("X_NEGATIVADO").Value) AndAlso CBool(RsTitulos_Select.Fields("X_NEGATIVADO").Value),
                                             "8",
                                             If(RsTitulos_Select.Fields("DS_PROTESTAR").Value = "S", "1", "3")))
                        Else
                           lArquivo.Write("3")
                        End If
                        lArquivo.Write(Format(CDbl(mcNumMora), "00"))
                        lArquivo.Write("0")
                        lArquivo.Write(Space(3))
                        lArquivo.Write("09") 'Comando para devolução automática após o não pagamento do título no prazo.
                        lArquivo.Write(mCd_Zero)
                        lArquivo.Write(Space(1) & vbNewLine) 'Uso Exclusivo FEBRABAM/CNAB
                     End If

                     'Incrementa mais uma linha no arquivo .txt
                     mContador_Lote += 1
                     mContador_Boletos += 1
                     mContador_Sequencia += 1

                     'Segmento Q
                     lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
                     lArquivo.Write("0001") 'Lote de Serviço
                     lArquivo.Write("3") 'Tipo de Registro
                     lArquivo.Write(mContador_Boletos.ToString.PadLeft(5, "0")) 'Numero Sequencial do Registro no Lote
                     lArquivo.Write("Q") 'Codigo do Segmento do Registro Detalhe
                     lArquivo.Write(Space(1)) 'Uso Exclusivo FEBRABAM/CNAB
                     lArquivo.Write(mRecordset.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))

                     ' Payer document: 14 characters means type "2", anything else "1", and the
                     ' value is padded to 15 digits.
                     mcNum_Cpf_Cnpj = UtilitarioTexto.RemoverFormatacaoCnpjCpf(RsTitulos_Select.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString)

                     If Len(mcNum_Cpf_Cnpj) = 14 Then
                        lArquivo.Write("2")
                     Else
                        lArquivo.Write("1")
                     End If

                     lArquivo.Write(mcNum_Cpf_Cnpj.PadLeft(15, "0"))

                     ' Payer name is cut to 40 characters or padded with spaces.
                     mTag = RsTitulos_Select.Fields("DS_ENTIDADE").Value.ToString
                     lArquivo.Write(mTag.Substring(0, Math.Min(40, mTag.Length)).PadRight(40, " "))

                     'Endereco
                     EnderecoSacado = ""
                     BairroSacado = ""
                     ' When a billing street exists, the whole address comes from the billing
                     ' fields. Otherwise the main address fields are used, with street, number,
                     ' letter and complement joined by single spaces.
                     If Not IsDBNull(RsTitulos_Select.Fields("DS_ENDERECO_COBRANCA").Value) Then
                        If Not IsDBNull(RsTitulos_Select.Fields("DS_ENDERECO_COBRANCA").Value) Then
                           EnderecoSacado = RsTitulos_Select.Fields("DS_ENDERECO_COBRANCA").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("NR_NUMERO_COBRANCA").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("NR_NUMERO_COBRANCA").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("DS_LETRA_COBRANCA").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("DS_LETRA_COBRANCA").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("DS_COMPLEMENTO_COBRANCA").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("DS_BAIRRO_COBRANCA").Value) Then
                           BairroSacado = RsTitulos_Select.Fields("DS_BAIRRO_COBRANCA").Value
                        End If

                     Else
                        If Not IsDBNull(RsTitulos_Select.Fields("DS_ENDERECO").Value) Then
                           EnderecoSacado = RsTitulos_Select.Fields("DS_ENDERECO").Value
                        End If
                        If Not IsDBNull(RsTitulos_Select.Fields("NR_NUMERO").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("NR_NUMERO").Value
                        End If
                        If Not IsDBNull(RsTitulos_Select.Fields("DS_LETRA").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("DS_LETRA").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("DS_COMPLEMENTO").Value) Then
                           EnderecoSacado &= " " & RsTitulos_Select.Fields("DS_COMPLEMENTO").Value
                        End If

                        If Not IsDBNull(RsTitulos_Select.Fields("DS_BAIRRO").Value) Then
                           BairroSacado = RsTitulos_Select.Fields("DS_BAIRRO").Value
                        End If
                     End If

                     ' Address is cut to 40 positions and district to 15, each padded with spaces
                     ' when shorter.
                     lArquivo.Write(EnderecoSacado.Substring(0, Math.Min(40, EnderecoSacado.Length)).PadRight(40, " "))

                     lArquivo.Write(BairroSacado.Substring(0, Math.Min(15, BairroSacado.Length)).PadRight(15, " "))

                     ' Billing city, CEP and state are used only when both billing city and CEP
                     ' are present; otherwise all three come from the main address, so the parts
                     ' never mix.
                     If Not IsDBNull(RsTitulos_Select.Fields("DS_CIDADE_COBRANCA").Value) _
                        AndAlso Not IsDBNull(RsTitulos_Select.Fields("NR_CEP_COBRANCA").Value) Then

                        CepSacado = mRegex.Replace(RsTitulos_Select.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                        CidadeSacado = RsTitulos_Select.Fields("DS_CIDADE_COBRANCA").Value.ToString.Trim
                        mUf = RsTitulos_Select.Fields("DS_UF_COBRANCA").Value.ToString
                     Else
                        CepSacado = mRegex.Replace(RsTitulos_Select.Fields("NR_CEP").Value.ToString.Trim, "")
                        CidadeSacado = RsTitulos_Select.Fields("DS_CIDADE").Value.ToString.Trim
                        mUf = RsTitulos_Select.Fields("DS_UF").Value.ToString
                     End If

                     ' The CEP keeps only its digits and is left-padded to 8 with zeros.
                     lArquivo.Write(CepSacado.PadLeft(8, "0"))
                     lArquivo.Write(CidadeSacado.Substring(0, Math.Min(15, CidadeSacado.Length)).PadRight(15, " "))
                     ' State is padded to 2 but not cut, so it must be at most two characters to
                     ' keep alignment.
                     lArquivo.Write(mUf.PadRight(2, " "))

                     'Avalista
                     If IsNumeric(RsTitulos_Select.Fields("CD_AVALISTA").Value) Then
                        mTag = UtilitarioTexto.RemoverFormatacaoCnpjCpf(RsTitulos_Select.Fields("NR_CPFCNPJ_AVALISTA").Value.ToString)

                        If Len(mTag) = 14 Then
                           lArquivo.Write("2")
                        Else
                           lArquivo.Write("1")
                        End If

                        lArquivo.Write(mTag.PadLeft(15, "0"))
                        mTag = RsTitulos_Select.Fields("DS_AVALISTA").Value.ToString
                        lArquivo.Write(mTag.Substring(0, Math.Min(40, mTag.Length)).PadRight(40, " "))
                     Else
                        lArquivo.Write("0")
                        lArquivo.Write("000000000000000") 'Total de Avista = Zeros
                        lArquivo.Write(Space(40))
                     End If

                     lArquivo.Write("000")
                     lArquivo.Write(Space(20)) 'Uso Exclusivo FEBRABAM/CNAB
                     lArquivo.Write(Space(8)) 'Uso Exclusivo FEBRABAM/CNAB

                     lArquivo.Write(vbNewLine)

                     ' Counts the Q segment in both the lot and file counters.
                     mContador_Boletos += 1
                     mContador_Sequencia += 1

                     'Segmento R
                     If RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 _
                        OrElse RsTitulos_Select.Fields("PR_MULTA_BOLETO").Value _
                        OrElse (Not IsDBNull(RsTitulos_Select.Fields("NR_DIAS_NAO_RECEBER").Value) _
                                AndAlso RsTitulos_Select.Fields("NR_DIAS_NAO_RECEBER").Value) Then
                        lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
                        lArquivo.Write("0001") 'Lote de Serviço
                        lArquivo.Write("3") 'Tipo de Registro
                        lArquivo.Write(String.Format("{0}", mContador_Boletos.ToString.PadLeft(5, "0"))) 'Numero Sequencial do Registro no Lote
                        lArquivo.Write("R") 'Codigo do Segmento do Registro Detalhe
                        lArquivo.Write(" ") 'Uso Exclusivo FEBRABAM/CNAB

                        lArquivo.Write(mRecordset.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"))
                        ' Two unused discount groups, each made of a "0" code, eight zero date
                        ' positions and 15 zero value positions.
                        lArquivo.Write("0")
                        lArquivo.Write("".PadLeft(8, "0"))
                        lArquivo.Write("".PadLeft(15, "0"))

                        lArquivo.Write("0")
                        lArquivo.Write("".PadLeft(8, "0"))
                        lArquivo.Write("".PadLeft(15, "0"))

                        'Multa
                        Dim mSeg_R As Boolean = RsTitulos_Select.Fields("X_MOSTRAR_VALOR_MULTA").Value

                        ' Type "2" when a fine rate exists and the percentage mode applies, "1"
                        ' when it exists in amount mode, and "0" when a rate is zero.
                        If (RsTitulos_Select.Fields("PR_MULTA_BOLETO").Value > 0 _
                               OrElse RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0) _
                            AndAlso mSeg_R = False Then
                           lArquivo.Write("2")  'Tipo Multa 2 = Percentual

                        ElseIf (RsTitulos_Select.Fields("PR_MULTA_BOLETO").Value > 0 _
                               OrElse RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0) _
                            AndAlso mSeg_R Then
                           lArquivo.Write("1")  'Tipo Multa 1 = Valor
                        ElseIf RsTitulos_Select.Fields("PR_MULTA_BOLETO").Value = 0 OrElse
                           RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value = 0 Then
                           lArquivo.Write("0") 'Tipo Multa 0 = Zero
                        End If

                        ' Fine date is zeroed only when both rates are zero; otherwise it is the
                        ' due date plus NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days.
                        If RsTitulos_Select.Fields("PR_MULTA_BOLETO").Value = 0 AndAlso
                           RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE").Value = 0 Then
                           lArquivo.Write("00000000") 'Data da Multa
                        Else
                           lArquivo.Write(Format(CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(RsTitulos_Select.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)), "ddMMyyyy"))
                        End If

                        ' Entity fine rate wins when positive; otherwise the convênio's rate is
                        ' used.
                        Dim ldblPerc_Multa As Double = 0
                        If DoubleValue(RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > 0 Then
                           ldblPerc_Multa = DoubleValue(RsTitulos_Select.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
                        Else
                           ldblPerc_Multa = DoubleValue(mRecordset.Fields("PR_MULTA_BOLETO"), 0)
                        End If

                        ' Amount mode sends base × rate / 100; for example, a balance of 150.00 at
                        ' 2 gives 3.00, and with a comma decimal separator "0000000000003,00"
                        ' becomes "000000000000300". The base is the installment value for
                        ' write-offs and the open balance for other titles.
                        If mSeg_R = True Then
                           Dim ldblValor_Multa As Decimal
                           If RsTitulos_Select.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                              ldblValor_Multa = RsTitulos_Select.Fields("VL_PARCELA").Value
                           Else
                              ldblValor_Multa = RsTitulos_Select.Fields("VL_SALDO").Value
                           End If
                           lArquivo.Write(Replace(Format((ldblValor_Multa * ldblPerc_Multa / 100), "0000000000000.00"), ",", ""))
                        Else
                           ' Percentage mode sends the rate itself with the same formatting, so 2
                           ' becomes "000000000000200" once a comma separator is removed.
                           lArquivo.Write(Replace(Format(ldblPerc_Multa, "0000000000000.00"), ",", ""))
                        End If

                        lArquivo.Write(Space(10))
                        lArquivo.Write(Space(40))
                        lArquivo.Write(Space(40))
                        lArquivo.Write(Space(20))

                        ' Limit date is the due date plus NR_DIAS_NAO_RECEBER days, or eight zeros
                        ' when that count is null.
                        If Not IsDBNull(RsTitulos_Select.Fields("NR_DIAS_NAO_RECEBER").Value) Then
                           lArquivo.Write(CDate(RsTitulos_Select.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(RsTitulos_Select.Fields("NR_DIAS_NAO_RECEBER").Value)).ToString("ddMMyyyy"))
                        Else
                           lArquivo.Write("".PadLeft(8, "0"))
                        End If

                        ' Trailing zero and blank fields keep segment R at its fixed width.
                        lArquivo.Write("".PadLeft(3, "0"))
                        lArquivo.Write("".PadLeft(5, "0"))
                        lArquivo.Write(Space(1))
                        lArquivo.Write("".PadLeft(12, "0"))
                        lArquivo.Write(Space(1))
                        lArquivo.Write(Space(1))
                        lArquivo.Write("0")
                        lArquivo.Write(Space(9))

                        ' Counts segment R in the lot and file counters only when it was actually
                        ' written.
                        mContador_Boletos += 1

                        lArquivo.Write(vbNewLine)
                        mContador_Sequencia += 1

                     End If

                     ' Advances to the next staged title; the loop ends at EOF.
                     RsTitulos_Select.MoveNext()
                  End While

                  RsTitulos_Select.Close()
                  RsTitulos_Select = Nothing
               End If

               ' Counts the lot trailer before writing it, so its record total includes itself,
               ' e.g. lot header + P + Q + trailer = 4.
               mContador_Sequencia += 1
               mContador_Boletos += 1

               'Trailler Lote
               lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
               lArquivo.Write("0001") 'Lote de Serviço
               lArquivo.Write("5") 'Tipo de Registro
               lArquivo.Write(Space(9)) 'Uso Exclusivo FEBRABAM/CNAB
               ' Records in the lot, 6 digits, then the number of titles, 6 digits.
               lArquivo.Write(mContador_Boletos.ToString.PadLeft(6, "0")) 'Quantidade de registros do lote
               lArquivo.Write(mContador_Lote.ToString.PadLeft(6, "0"))
               ' Sum of title values in cents, 17 digits; 123.45 plus 10.00 gives
               ' "00000000000013345".
               lArquivo.Write(mContador_Valor_Total_Titulos.ToString.PadLeft(17, "0")) 'Somatória dos Valores
               lArquivo.Write("000000")
               lArquivo.Write("".PadLeft(17, "0")) 'Zeros
               lArquivo.Write("000000")
               lArquivo.Write("".PadLeft(17, "0"))
               lArquivo.Write("000000")
               lArquivo.Write("".PadLeft(17, "0"))
               lArquivo.Write(Space(8)) 'Brancos
               lArquivo.Write(Space(117)) 'Brancos
               lArquivo.Write(vbNewLine)
               ' Counts the lot trailer line for the file total.
               mContador_Sequencia += 1

               'Trailler Arquivo
               lArquivo.Write("756") 'Código do Banco na Câmara de Compensação
               lArquivo.Write("9999") 'Lote de Serviço
               lArquivo.Write("9") 'Tipo de Registro
               lArquivo.Write(Space(9)) 'Uso Exclusivo FEBRABAM/CNAB
               ' The file always holds exactly one lot.
               lArquivo.Write("000001") 'Quantidade de Lote
               ' Total lines including this trailer, which is why mContador_Sequencia was raised
               ' before it. For one title without R this is 6: file header, lot header, P, Q, lot
               ' trailer, file trailer.
               lArquivo.Write(mContador_Sequencia.ToString.PadLeft(6, "0")) 'Quantidade de Registros
               lArquivo.Write("000000") 'Quantidade de Contas
               lArquivo.Write(Space(205)) 'Brancos
               lArquivo.Write(vbNewLine) 'Quebra de Linha 


               ' The file is closed before any database change, so the counter only advances once
               ' the file is complete.
               lArquivo.Close()

            End If


            mRecordset.Close()
            mRecordset = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            ' Advances the stored remittance number to match the "+1" just written into both
            ' headers, so the next file gets the following number.
            Executar = $"UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {Cd_Convenio}"
            ConexaoBd.CnBanco.Execute(Executar)

            ' Runs only after a successful write and counter update; an exception earlier skips
            ' both.
            Atualiza_Titulos_Gerados()

            MsgBox("Arquivo Gerado com Sucesso!", vbInformation, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

         Catch ex As Exception
            ' Closes the writer so the file handle is released. The partly written file stays
            ' where it is, and the remittance number is not advanced.
            If lArquivo IsNot Nothing Then lArquivo.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
         End Try
      End If
   End Sub
#End Region


End Class
