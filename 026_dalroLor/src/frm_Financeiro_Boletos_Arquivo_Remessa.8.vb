' Builds a fixed-width bank remittance file in the FEBRABAN/CNAB style for the selected convenio.
' After the user picks a save path, it writes one file header and one batch header. Each title
' queued for the current user then gets a P and a Q detail record, plus an R record when a fine
' applies, and a batch trailer and file trailer close the file. Convenio settings come from one
' recordset read once, and title data comes from a second recordset walked row by row. Counters
' shared across the method hold the batch sequence, file record count, title count and total in
' cents that the trailers report. Both headers carry the stored NR_REMESSA plus one; the stored
' value is incremented only after the file is closed, and Atualiza_Titulos_Gerados runs after
' that.
Imports ADODB
Imports System.IO
Imports System.Text.RegularExpressions

Imports nMivorio.Tools
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios


Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Funções"
    ''' <summary>
    ''' Reports its outcome through message boxes and the main form's status label, not a return
    ''' value. Any exception raised inside the Try goes to Trata_Erros, so a failure midway leaves a
    ''' partly written file on disk.
    ''' </summary>
    Private Sub GerarArquivoSantander240()

        Dim rs As New ADODB.Recordset
        Dim strSql As String
        Dim rsTitulo As New ADODB.Recordset
        Dim rsUpdate As New ADODB.Recordset

        Dim ArquivoTexto As New SaveFileDialog()

        Dim Linha As String

        ' Counts every record in the file, including both headers and both trailers, and feeds the
        ' quantity in the file trailer. With one title and no R segment it ends at 6: file header,
        ' batch header, P, Q, batch trailer, file trailer.
        Dim nr_TotalRegistroDetalhe As Integer = 0
        ' Counts titles, one per loop pass, whether or not an R segment follows; written as the
        ' title quantity in the batch trailer.
        Dim nr_TotalParcela As Integer = 0
        ' Sum of the nominal values in whole cents. As an Integer it holds at most 2,147,483,647
        ' cents; a larger sum raises OverflowException, which the Catch below handles.
        Dim vl_TotalRemessa As Integer = 0

        ' Despite its name, this ends up holding the interest rate for each title (see the note
        ' inside the loop); the fine rate is read separately for segment R.
        Dim PrMulta As String = ""
        Dim PrJuros As String = ""
        Dim DiasProtesto As String = ""
        Dim PrDesconto As String = ""
        Dim DiasDesconto As String = ""
        Dim DVAgencia As String = ""
        Dim vencimento As String

        ' Sequence number of records inside the single batch. The batch header raises it to 1, and
        ' it rises again after P, after Q, after R, and once before the batch trailer. That makes
        ' the trailer's value the batch's own record count: with one title and no R it goes 1, 2,
        ' 3, then 4 for header, P, Q and trailer.
        Dim nr_SequencialLote As Integer = 0
        Dim nr_SequencialRegistro As Integer = 0
        Dim Sindicato_Cnpj As String = ""
        Dim Sindicato_Endereco As String = ""
        Dim Sindicato_Bairro As String = ""
        Dim Sindicato_Cep As String = ""
        Dim Sindicato_Cidade As String = ""
        Dim Sindicato_Estado As String = ""
        Dim valor_desconto As Double = 0

        ' The text is converted implicitly to Long here, before the Try, so a non-numeric convenio
        ' raises outside the error handler below.
        Dim convenio As Long = txt_Convenio.Text


        Dim Texto As StreamWriter
        ' Keeps the default folder available, because the dialog falls back to it when the
        ' convenio has no configured path.
        If System.IO.Directory.Exists((My.Application.Info.DirectoryPath + "\Remessas")) = False Then
            System.IO.Directory.CreateDirectory((My.Application.Info.DirectoryPath + "\Remessas"))
        End If
        ArquivoTexto.Title = "Arquivo Texto"
        ArquivoTexto.FileName = "remessa.txt"
        ArquivoTexto.Filter = "Texto (*.txt) |*.txt"

        ' Reads the folder configured for the convenio in Cd_Convenio. Note that the convenio
        ' query below is keyed by txt_Convenio.Text instead.
        Dim strCaminho As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")

        ' A configured folder is created if it is missing so the dialog can open in it; a blank
        ' setting uses the application's Remessas folder.
        If Trim(strCaminho) <> "" Then
            If Not System.IO.Directory.Exists(strCaminho) Then
                System.IO.Directory.CreateDirectory(strCaminho)
            End If

            ArquivoTexto.InitialDirectory = strCaminho
        Else
            ArquivoTexto.InitialDirectory = My.Application.Info.DirectoryPath + "\Remessas"
        End If
        ' Cancelling the dialog leaves the method with nothing written and no database change.
        If ArquivoTexto.ShowDialog = DialogResult.OK Then
            If Trim(ArquivoTexto.FileName) = "" Then Exit Sub
            ' Overwrites any existing file (append is False). ASCII encoding writes characters
            ' outside ASCII as '?'. Only the city name passes through RemoveAcentos; other names
            ' and addresses are written as read.
            Texto = New StreamWriter(ArquivoTexto.FileName, False, System.Text.Encoding.ASCII)

            Try

                'Busca Cabeçalho Convenio
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                Application.DoEvents()

                ' A client-side cursor lets RecordCount return the real row count, which both the
                ' empty-convenio check and the title check rely on.
                rs.ActiveConnection = CnBanco
                rs.CursorLocation = CursorLocationEnum.adUseClient

                strSql = String.Format("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", txt_Convenio.Text)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, rs, strSql)

                ' With no convenio row the just-created empty file is closed and deleted, so no
                ' stray remittance is left behind.
                If rs.RecordCount = 0 Then
                    Texto.Close()
                    rs.Close()
                    File.Delete(ArquivoTexto.FileName)
                    MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                Else

                    'Cabeçalho Arquivo
                    frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                    Application.DoEvents()

                    ' Strips every non-digit run; used on postal codes, so a value written with a
                    ' dash becomes eight plain digits.
                    Dim re As New Regex("[^0-9]+")

                    ' Taken once so the file header and batch header carry the same date and time.
                    Dim datahora As DateTime = Funcoes.Busca_DataHora_Servidor(4)

                    ' Digits only. A 14-digit number is marked inscription type 2 and anything
                    ' shorter type 1, then padded to 14 here and to 15 in the batch header.
                    Dim CnpjEmpresa As String = UtilitarioTexto.RemoverFormatacaoCnpjCpf(rs.Fields("NR_CPFCNPJ_FILIAL").Value.ToString)
                    Texto.Write("033") 'Código do Banco
                    Texto.Write("".PadRight(4, "0"c)) 'Lote de Serviço
                    Texto.Write("0") 'Tipo de Registro
                    Texto.Write(Space(9)) 'Uso Exclusivo FEBRABAN/CNAB  
                    Texto.Write(If(Len(CnpjEmpresa) = 14, "2", "1")) 'Tipo de Inscrição da Empresa
                    Texto.Write(CnpjEmpresa.PadLeft(14, "0"c)) 'Nr Inscrição
                    Texto.Write(rs.Fields("NR_CONVENIO").Value.ToString.PadRight(20, " "c)) 'Código do Convênio
                    Texto.Write(rs.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) 'Agencia
                    ' The check digits of agency and account are written as stored, with no
                    ' padding, so each is expected to be one character.
                    Texto.Write(rs.Fields("NR_AGENCIA_DV").Value) 'Agencia Dígito
                    Texto.Write(rs.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) 'Conta Corrente
                    Texto.Write(rs.Fields("NR_CONTACORRENTE_DV").Value) 'Digito Conta Corrente
                    Texto.Write(" ") 'Digito Verificador AG/Conta
                    Dim DS_FILIAL = rs.Fields("DS_FILIAL").Value.ToString()
                    ' Cut to 30 characters and then padded, so the name always fills exactly 30
                    ' positions; the batch header repeats the same rule.
                    Texto.Write(DS_FILIAL.Substring(0, Math.Min(30, DS_FILIAL.Length)).PadRight(30, " "c)) 'Nome da Empresa/Condomínio
                    Texto.Write("SANTANDER".PadRight(30, " "c)) 'Nome do Banco
                    Texto.Write(Space(10)) 'Uso Exclusivo FEBRABAN/CNAB
                    Texto.Write("1") 'Código Remessa
                    Texto.Write(datahora.ToString("ddMMyyyy")) 'Data de Geração do Arquivo
                    Texto.Write(datahora.ToString("HHmmss")) 'Hora de Geração do Arquivo
                    ' The next remittance number is the stored one plus one. The stored counter is
                    ' only incremented after the file is written, so the header and the database
                    ' agree, and a failed run leaves the number free for the next attempt.
                    Texto.Write(
                            (rs.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(6, "0"c)) 'Número Sequencial do Arquivo
                    Texto.Write("030") 'Versão Layout do Arquivo
                    Texto.Write("".PadRight(5, "0"c)) 'Densidade
                    Texto.Write(Space(20)) 'Uso Exclusivo de Cada Banco
                    Texto.Write(Space(20)) 'Uso Exclusivo FEBRABAN/CNAB
                    Texto.Write(Space(29) + vbNewLine)

                    ' Counts the file header.
                    nr_TotalRegistroDetalhe += 1

                    'Cabeçalho Lote
                    Texto.Write("033") 'Código do Banco
                    ' Everything goes into one batch numbered 0001, which is why the file trailer
                    ' declares a single batch.
                    Texto.Write("0001") 'Lote de Serviço
                    Texto.Write("1") 'Tipo de Registro
                    Texto.Write("R") 'Tipo de Operação
                    Texto.Write("01") 'Tipo de Serviço
                    Texto.Write(Space(2)) 'Uso Exclusivo FEBRABAN/CNAB
                    Texto.Write("030") 'Versão Layout do Lote
                    Texto.Write(Space(1)) 'Uso Exclusivo FEBRABAN/CNAB
                    ' Counts the batch header in the batch sequence, so the first P segment is
                    ' numbered 00001... actually 1 after this step, padded to five digits.
                    nr_SequencialLote += 1
                    Texto.Write(If(Len(CnpjEmpresa) = 14, "2", "1")) 'Tipo de Inscrição de Inscrição da Empresa
                    Texto.Write(CnpjEmpresa.PadLeft(15, "0"c)) 'Número de Inscrição da Empresa
                    Texto.Write(rs.Fields("NR_CONVENIO").Value.ToString.PadRight(20, " "c), Space(20)) 'Código do Convênio
                    Texto.Write(rs.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) 'Agencia
                    Texto.Write(rs.Fields("NR_AGENCIA_DV").Value) 'Agencia Dígito
                    Texto.Write(rs.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) 'Conta Corrente
                    Texto.Write(rs.Fields("NR_CONTACORRENTE_DV").Value) 'Digito Conta Corrente
                    Texto.Write(String.Empty.PadRight(1, " "c)) 'Dígito Verificador da AG/Conta
                    Texto.Write(DS_FILIAL.Substring(0, Math.Min(30, DS_FILIAL.Length)).PadRight(30, " "c)) 'Nome da Empresa
                    Texto.Write(Space(40)) 'Descrição de Mensagem 1
                    Texto.Write(Space(40)) 'Descrição de Mensagem 2
                    ' Same remittance number as the file header, padded to eight digits here
                    ' instead of six.
                    Texto.Write((rs.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(8, "0"c)) 'Número Remessa Retorno
                    Texto.Write(datahora.ToString("ddMMyyyy")) 'Data Gravação Remessa/Retorno
                    Texto.Write(String.Empty.PadRight(8, " "c)) 'Data Crédito
                    Texto.Write(Space(33) + vbNewLine)

                    ' Counts the batch header in the file total.
                    nr_TotalRegistroDetalhe += 1

                    rsTitulo.ActiveConnection = CnBanco
                    rsTitulo.CursorLocation = CursorLocationEnum.adUseClient

                    ' Only the rows of the temporary remittance view that belong to the logged
                    ' user's code are exported.
                    strSql = String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, rsTitulo, strSql)
                    Dim cpf_cnpjTemp As String = ""

                    ' With no titles the method still writes the batch trailer and file trailer,
                    ' giving a file of four records with zero titles and a zero total.
                    If rsTitulo.RecordCount > 0 Then

                        Dim SeuNossoNumero As String = "0"

                        Dim LoteServicoDV As String = ""

                        ' Each row yields a P segment, a Q segment and, when a fine rate applies,
                        ' an R segment, in that order.
                        While rsTitulo.EOF = False

                            ' Rule for all rates and day counts below: the per-entity value wins
                            ' when it is above zero, otherwise the convenio default is used. CDbl
                            ' on a null entity field raises an error, which goes to the Catch.
                            PrMulta = Format(If(CDbl(rsTitulo.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0, rsTitulo.Fields("PR_MULTA_BOLETO_ENTIDADE").Value, rs.Fields("PR_MULTA_BOLETO").Value), "Standard")
                            ' PrMulta then takes the interest rate: the P segment fields that read
                            ' it are the interest (juros) code, date and value; the fine goes in
                            ' the R segment, which reads its own rate.
                            PrMulta = If(CDbl(rsTitulo.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0, rsTitulo.Fields("PR_JUROS_BOLETO_ENTIDADE").Value, rs.Fields("PR_JUROS_BOLETO").Value)
                            ' Protest days and discount days follow the same entity-first
                            ' fallback.
                            DiasProtesto = If(CDbl(rsTitulo.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0, rsTitulo.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value, rs.Fields("NR_DIAS_PROTESTO").Value)
                            DiasDesconto = If(CDbl(rsTitulo.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0, rsTitulo.Fields("NR_DIAS_DESCONTO_BOLETO").Value, rs.Fields("NR_DIAS_DESCONTO_BOLETO").Value)
                            ' For carteira 3 the caução contract number is cut to 10 characters
                            ' and left-padded with zeros, so 12345 becomes 0000012345; any other
                            ' carteira gets ten zeros. The value closes segment P in both
                            ' branches.
                            LoteServicoDV = If(rs.Fields("NR_CARTEIRA").Value = "3", rs.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Substring(0, Math.Min(10, rs.Fields("NR_CONTRATO_CAUCAO").Value.ToString.Length)).PadLeft(10, "0"c),
                                String.Empty.PadLeft(10, "0"c))

                            ' A title marked negativado with a positive NR_DIAS_NEGATIVAR uses
                            ' those days in place of the protest days; the protest code for such
                            ' titles becomes 8 further down.
                            If (Not IsDBNull(rsTitulo.Fields("X_NEGATIVADO").Value) AndAlso rsTitulo.Fields("X_NEGATIVADO").Value) AndAlso Not IsDBNull(rsTitulo.Fields("NR_DIAS_NEGATIVAR").Value) _
                                AndAlso CInt(rsTitulo.Fields("NR_DIAS_NEGATIVAR").Value) > 0 Then
                                DiasProtesto = rsTitulo.Fields("NR_DIAS_NEGATIVAR").Value
                            End If

                            ' Shows the document number with eight digits, so 123 appears as
                            ' 00000123.
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rsTitulo.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                            'Registro Detalhes Segmento P

                            nr_SequencialRegistro = 1

                            'Registro Detalhe
                            Texto.Write("033") 'Código do Banco 
                            Texto.Write("0001") 'Lote de Serviço
                            Texto.Write("3") 'Tipo de Registro
                            ' Uses the shared batch sequence, which the batch header has already
                            ' raised.
                            Texto.Write(nr_SequencialLote.ToString.PadLeft(5, "0"c)) 'Numero Sequencial de Registro Detalhe
                            Texto.Write("P") 'Cod. Segmento do Registro Detalhe
                            Texto.Write(Space(1)) 'Uso Exclusivo Febraban/CNAB
                            ' Occurrence code priority: a write-off flag of "1" uses
                            ' CD_COMANDO_BAIXA, then the due-date-change flag uses
                            ' CD_COMANDO_ALTERACAO_VENCIMENTO, and otherwise the title's regular
                            ' CD_COMANDO applies.
                            If rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                Texto.Write(rsTitulo.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"c)) 'Código da Ocorrência
                            ElseIf rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Or rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True Then
                                Texto.Write(rsTitulo.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"c)) 'Código da Ocorrência
                            Else
                                Texto.Write(rsTitulo.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c)) 'Código da Ocorrência
                            End If
                            Texto.Write(rs.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c)) 'Agencia
                            Texto.Write(rs.Fields("NR_AGENCIA_DV").Value) 'Agencia Dígito
                            Texto.Write(rs.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c)) 'Conta Corrente
                            Texto.Write(rs.Fields("NR_CONTACORRENTE_DV").Value) 'Digito Conta Corrente
                            Texto.Write(Space(1)) 'Digito Verificador da AG / Conta
                            Dim nossoNumero As String
                            ' When the convenio does not generate the nosso número, the field is
                            ' zero; otherwise the title's stored NR_NOSSO_NUMERO is used. Either
                            ' way it is left-padded to 20, so 123 becomes seventeen zeros followed
                            ' by 123.
                            If rs.Fields("X_GERANOSSONUMERO").Value = False Then
                                SeuNossoNumero = 0
                                nossoNumero = SeuNossoNumero
                            Else
                                Dim Conn = conexaoBoleto()
                                Dim _SafraBoleto As New jalneMex.Boleto(Conn)
                                SeuNossoNumero = rsTitulo.Fields("NR_NOSSO_NUMERO").Value
                                nossoNumero = SeuNossoNumero
                            End If
                            Texto.Write(nossoNumero.ToString.PadLeft(20, "0"c)) 'Identificação do Títulos no Banco
                            ' Only the first character of the carteira is written.
                            Texto.Write(rs.Fields("NR_CARTEIRA").Value.ToString.Substring(0, 1)) 'Código da Carteira
                            Texto.Write("1") 'Forma de Cadastramento do Título no Banco
                            Texto.Write("1") 'Tipo de Documento
                            ' Runs one extra query per title against the same convenio: a true
                            ' flag writes 1 in the issuance field, anything else writes 2.
                            If Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_BANCO_EMITE_BOLETO FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {txt_Convenio.Text}", False, False) Then
                                Texto.Write("1") 'Identificação da Emissão do Bloqueto
                            Else
                                Texto.Write("2") 'Identificação da Emissão do Bloqueto
                            End If

                            Texto.Write(" ") 'Identificação da Distribuição

                            ' Two layouts share this segment. Titles flagged for write-off or
                            ' due-date change get an occurrence-style P, and all other titles get
                            ' a full registration P in the Else branch.
                            If rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                ' Occurrence records carry a zeroed document number.
                                Texto.Write("".PadLeft(15, "0"c)) 'Número do Documento

                                ' The due date is sent only for a due-date change without
                                ' write-off; otherwise eight zeros.
                                If rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                    Texto.Write(CDate(rsTitulo.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                Else
                                    Texto.Write("00000000")
                                End If

                                Dim valor As Decimal
                                ' Write-offs report VL_PARCELA and other occurrences VL_SALDO,
                                ' truncated to whole cents by Int; for example 150.50 becomes
                                ' 000000000015050.
                                If rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                    Texto.Write(Int(rsTitulo.Fields("VL_PARCELA").Value * 100).ToString.PadLeft(15, "0"c)) 'Valor Nominal do Título
                                    valor = CDec(rsTitulo.Fields("VL_PARCELA").Value)
                                Else
                                    Texto.Write(Int(rsTitulo.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c)) 'Valor Nominal do Título
                                    valor = CDec(rsTitulo.Fields("VL_SALDO").Value)
                                End If
                                ' The same cents value feeds the batch trailer total.
                                vl_TotalRemessa += Int(valor * 100)

                                Texto.Write("00000") 'Agência encarregada da cobrança
                                Texto.Write(Space(1)) 'Dígito Verificador da Agência
                                Texto.Write("00") 'Espécie do Título 02- Duplicata 04- Ns.Duplic
                                ' Aceite and emission date are filled only when one of the two
                                ' occurrence flags is set; otherwise a blank and eight zeros.
                                Texto.Write(If(rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, rsTitulo.Fields("DS_ACEITE").Value, Space(1))) 'Aceite A- Sim N - Não
                                Texto.Write(If(Not (rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True), "00000000", CDate(rsTitulo.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))) 'Data de Emissão do Título

                                ' Indicator is 1 when X_MOSTRAR_VALOR_MULTA is false and 2 when it
                                ' is true.
                                Texto.Write(If(Not rsTitulo.Fields("X_MOSTRAR_VALOR_MULTA").Value, "1", "2")) 'Indicativo de forma de cálculo

                                ' PrMulta holds the interest rate here. When it is positive the
                                ' date is the due date plus NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO
                                ' days; for example, a value of 2 gives the due date plus two
                                ' days.
                                If PrMulta > 0 Then
                                    Texto.Write(CDate(rsTitulo.Fields("DT_VENCIMENTO").Value).AddDays(rsTitulo.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value).ToString("ddMMyyyy")) 'Data Limite p/ concessão do desconto
                                Else
                                    Texto.Write("00000000")
                                End If

                                ' Flag false: the rate's text has its comma removed and is
                                ' left-padded, so 1,5 under a comma-decimal culture becomes 15 in
                                ' a 15-digit field. Flag true: the value times the rate is rounded
                                ' to a whole number, so 100 times 2 writes 000000000000200.
                                If rsTitulo.Fields("X_MOSTRAR_VALOR_MULTA").Value = False Then
                                    Texto.Write(CDbl(PrMulta).ToString.Replace(",", "").PadLeft(15, "0"c))
                                Else
                                    Texto.Write(Format(valor * CDbl(PrMulta), "000000000000000")) 'Percentual de Juros
                                End If

                                ' Discount present: code 2, a limit date of the due date minus the
                                ' discount days, and the boleto percentage, or else the account
                                ' percentage. When that text holds exactly one dot, padding to 16
                                ' and dropping the dot leaves 15 characters.
                                If (FormatDecimalValue(rsTitulo.Fields("PR_DESC_BOLETO").Value.ToString) > 0 Or FormatDecimalValue(rsTitulo.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString) > 0) Then
                                    Texto.Write("2")
                                    ' The date passes through a String and back through CDate, so
                                    ' this round trip depends on the current culture's date
                                    ' format.
                                    Dim DT_CALCULO_DESCONTO As String = CDate(rsTitulo.Fields("DT_VENCIMENTO").Value)
                                    DT_CALCULO_DESCONTO = CDate(DT_CALCULO_DESCONTO).AddDays(ToInteger(DiasDesconto, 0) * -1)
                                    Texto.Write(Format(CDate(DT_CALCULO_DESCONTO), "ddMMyyyy"))
                                    If FormatDecimalValue(rsTitulo.Fields("PR_DESC_BOLETO").Value.ToString) > 0 Then
                                        Texto.Write(FormatDecimalValue(rsTitulo.Fields("PR_DESC_BOLETO").Value.ToString).PadLeft(16, "0"c).Replace(".", ""))
                                    Else
                                        Texto.Write(FormatDecimalValue(rsTitulo.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value.ToString).PadLeft(16, "0"c).Replace(".", ""))
                                    End If
                                Else
                                    ' No discount: code 0, a zero date and a zero amount keep the
                                    ' field widths intact.
                                    Texto.Write("0")
                                    Texto.Write("".PadLeft(8, "0"c))
                                    Texto.Write("".PadLeft(15, "0"c)) 'Valor a ser concedido ou percentual de desconto a ser concedido
                                End If


                                Texto.Write("".PadLeft(15, "0"c)) 'Valor do IOF Recolhido ou Percentual sobre o Valor Nominal a ser conc
                                Texto.Write("".PadLeft(15, "0"c)) 'Valor do Abatimento a ser concedido ou cancelado
                                ' Fixed filler of two spaces, twelve zeros and eleven spaces, 25
                                ' characters in all.
                                Texto.Write("  ".PadRight(14, "0"c) + Space(11)) 'Número do Documento do Sacado ( DDD + Fone)
                                ' Occurrence records set the protest code only when a flag is set:
                                ' 8 for negativado, 1 when DS_PROTESTAR is S, otherwise 3; with
                                ' neither flag it is 0.
                                Texto.Write(If(CBool(rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) Or CBool(rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value),
                                If(Not IsDBNull(rsTitulo.Fields("X_NEGATIVADO").Value) AndAlso rsTitulo.Fields("X_NEGATIVADO").Value, "8",
                                   If(rsTitulo.Fields("DS_PROTESTAR").Value = "S", "1", "3")), "0")) 'Código para protesto
                                ' The "00" format keeps two characters only for 0 to 99; for
                                ' example 5 is written as 05.
                                Texto.Write(Format(CDbl(DiasProtesto), "00")) 'Número de Dias para protesto
                                Texto.Write("0") 'Código para Baixa\Devolução
                                Texto.Write(Space(3)) 'Número de Dias para Baixa/Devolução

                                ' Currency code 09 is written only when an occurrence flag is set,
                                ' otherwise two spaces.
                                Texto.Write(If(rsTitulo.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = True Or rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = True, "09", Space(2))) 'Codigo da Moeda
                                Texto.Write(LoteServicoDV)
                                Texto.Write(Space(1) + vbNewLine)

                            Else

                                ' Document number is 13 digits plus a two-digit parcel, 15 in
                                ' total; document 4567, parcel 3 gives 000000000456703.
                                Texto.Write(rsTitulo.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(13, "0"c) + rsTitulo.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"c)) 'Número do Documento
                                Texto.Write(CDate(rsTitulo.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy")) 'Data de Vencimento do Título
                                ' Registration records always use VL_SALDO in whole cents, and the
                                ' same value is added to the batch total.
                                Texto.Write(Int(rsTitulo.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c)) 'Valor Nominal do Título
                                vl_TotalRemessa += Int(rsTitulo.Fields("VL_SALDO").Value * 100)
                                Texto.Write("00000") 'Agência encarregada da cobrança
                                Texto.Write(" ") 'Dígito Verificador da Agência
                                Texto.Write("02") 'Espécie do Título 02- Duplicata 04- Ns.Duplic
                                ' Aceite comes from the convenio, not from the title as in the
                                ' occurrence branch.
                                Texto.Write(rs.Fields("DS_ACEITE").Value) 'Aceite A- Sim N - Não
                                Texto.Write(CDate(rsTitulo.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy")) 'Data de Emissão do Título
                                ' Indicator 1 means interest is charged and 3 means none, decided
                                ' by the interest rate held in PrMulta.
                                Texto.Write(If(CDbl(PrMulta) > 0, "1", "3")) 'Indicativo de forma de cálculo
                                ' This date starts interest, and it also caps the discount limit
                                ' date further down.
                                Dim DT_MULTA As Date = CDate(rsTitulo.Fields("DT_VENCIMENTO").Value).AddDays(rsTitulo.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)
                                Dim DT_EMISSAO_MULTA As String = DT_MULTA.ToString("ddMMyyyy")
                                If CDbl(PrMulta) > 0 Then
                                    Texto.Write(DT_EMISSAO_MULTA)
                                Else
                                    Texto.Write("00000000")
                                End If
                                Dim VMult As Decimal
                                Dim VDesc As Decimal
                                Dim VDesc2 As Decimal

                                ' A zero or negative rate is written as its own digits, so 0 fills
                                ' the field with zeros. A positive rate is turned into an amount:
                                ' saldo times rate percent, rounded to two decimals, with
                                ' separators stripped before padding.
                                If CDbl(PrMulta) <= 0 Then
                                    Texto.Write(CDbl(PrMulta).ToString.Replace(",", "").PadLeft(15, "0"c))
                                Else
                                    VMult = Math.Round(CDbl(rsTitulo.Fields("VL_SALDO").Value) * (CDbl(PrMulta) / 100), 2)
                                    Texto.Write(VMult.ToString.Replace(".", "").Replace(",", "").PadLeft(15, "0"c)) 'Percentual de Juros
                                End If

                                VDesc = CDbl(rsTitulo.Fields("PR_DESC_BOLETO").Value)
                                VDesc2 = CDbl(rsTitulo.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value)

                                ' Discount limit date is the due date minus the discount days,
                                ' pulled forward to the emission date when it falls before it, and
                                ' back to the interest date when it falls after it. For example,
                                ' ten discount days on a title issued three days before its due
                                ' date yield the emission date.
                                If VDesc > 0 OrElse VDesc2 > 0 Then
                                    Dim DT_CALCULO_DESCONTO As String = CDate(rsTitulo.Fields("DT_VENCIMENTO").Value)
                                    DT_CALCULO_DESCONTO = CDate(DT_CALCULO_DESCONTO).AddDays(ToInteger(DiasDesconto, 0) * -1)
                                    Texto.Write("1")
                                    If CDate(DT_CALCULO_DESCONTO) < CDate(rsTitulo.Fields("DT_EMISSAO").Value) Then
                                        DT_CALCULO_DESCONTO = CDate(rsTitulo.Fields("DT_EMISSAO").Value)
                                    End If
                                    If CDate(DT_CALCULO_DESCONTO) > DT_MULTA Then DT_CALCULO_DESCONTO = DT_MULTA
                                    Texto.Write(CDate(DT_CALCULO_DESCONTO).ToString("ddMMyyyy")) 'Data Limite p/ concessão do desconto
                                    ' The discount is computed on VL_PARCELA with the boleto
                                    ' percentage, or the account percentage when the first is
                                    ' zero; a parcel of 100 at 5 percent gives 5.
                                    valor_desconto = Math.Round(rsTitulo.Fields("VL_PARCELA").Value * (If(VDesc > 0, VDesc, VDesc2) / 100), 2)
                                    Texto.Write(FormatDecimalValue(valor_desconto.ToString).Replace(".", "").PadLeft(15, "0"c))
                                Else
                                    Texto.Write("0")
                                    Texto.Write("".PadLeft(8, "0"c))
                                    Texto.Write("".PadLeft(15, "0"c)) 'Valor a ser concedido ou percentual de desconto a ser concedido
                                End If
                                Texto.Write("".PadLeft(15, "0"c)) 'Valor do IOF Recolhido ou Percentual sobre o Valor Nominal a ser conc
                                Texto.Write("".PadLeft(15, "0"c)) 'Valor do Abatimento a ser concedido ou cancelado
                                ' Payer document field: CR, the posting code in six digits, the
                                ' parcel in six digits, then eleven spaces; posting 42, parcel 1
                                ' gives CR000042000001.
                                Texto.Write(String.Format("CR{0}{1}{2}", rsTitulo.Fields("CD_LANCAMENTO").Value.ToString.PadLeft(6, "0"c), rsTitulo.Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0"c), Space(11))) 'Número do Documento do Sacado ( DDD + Fone)
                                ' A protest code is sent only when protest days are positive,
                                ' using the same 8, 1 or 3 choice as the occurrence branch.
                                If CDbl(DiasProtesto) > 0 Then
                                    Texto.Write(If(Not IsDBNull(rsTitulo.Fields("X_NEGATIVADO").Value) AndAlso rsTitulo.Fields("X_NEGATIVADO").Value, "8",
                                   If(rsTitulo.Fields("DS_PROTESTAR").Value = "S", "1", "3"))) 'Código para protesto
                                Else
                                    Texto.Write("0")
                                End If
                                Texto.Write(Format(CDbl(DiasProtesto), "00")) 'Número de Dias para protesto
                                Texto.Write("0") 'Código para Baixa\Devolução
                                Texto.Write(Space(3)) 'Número de Dias para Baixa/Devolução
                                ' Registration records always carry currency code 09.
                                Texto.Write("09")
                                Texto.Write(LoteServicoDV)
                                Texto.Write(Space(1) + vbNewLine)
                            End If

                            ' One title counted, and the batch sequence advanced past P before Q
                            ' is written.
                            nr_TotalParcela += 1
                            nr_SequencialLote += 1

                            nr_SequencialRegistro = 1

                            'Registro Detalhes Segmento Q

                            nr_TotalRegistroDetalhe += 1

                            Texto.Write("033") 'Código do Banco
                            Texto.Write("0001") 'Lote de Servico
                            Texto.Write("3") 'Tipo de Registro
                            Texto.Write(nr_SequencialLote.ToString().PadLeft(5, "0"c)) 'Número Sequencial de Registro Detalhe
                            Texto.Write("Q") 'Cod. Segmento do Registro Detalhe
                            Texto.Write(Space(1)) 'Uso Exclusivo FEBRABAN/CNAB
                            ' Segment Q always uses the convenio's CD_COMANDO, whichever code
                            ' segment P chose.
                            Texto.Write(rs.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c)) 'Código da Ocorrência
                            ' Payer CPF or CNPJ, digits only; 14 digits gives type 2, anything
                            ' else type 1, padded to 15.
                            cpf_cnpjTemp = UtilitarioTexto.RemoverFormatacaoCnpjCpf(rsTitulo.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString)
                            Texto.Write(If(Len(cpf_cnpjTemp) = 14, "2", "1")) 'Tipo de Inscrição
                            Texto.Write(cpf_cnpjTemp.PadLeft(15, "0"c)) 'Nr Inscrição
                            Dim DS_ENTIDADE = rsTitulo.Fields("DS_ENTIDADE").Value.ToString()

                            Texto.Write(DS_ENTIDADE.Substring(0, Math.Min(40, DS_ENTIDADE.Length)).PadRight(40, " "c)) 'Nome

                            ' Cleared per title so one payer's address never carries into the
                            ' next.
                            Sindicato_Endereco = ""
                            Sindicato_Bairro = ""
                            ' A non-null billing street selects the whole billing address, with
                            ' number, letter and complement appended with spaces; otherwise the
                            ' registered address parts are used the same way. Neighbourhood stays
                            ' empty when the chosen source has none.
                            If Not IsDBNull(rsTitulo.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                If Not IsDBNull(rsTitulo.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    Sindicato_Endereco = rsTitulo.Fields("DS_ENDERECO_COBRANCA").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("NR_NUMERO_COBRANCA").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("NR_NUMERO_COBRANCA").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_LETRA_COBRANCA").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("DS_LETRA_COBRANCA").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("DS_COMPLEMENTO_COBRANCA").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                    Sindicato_Bairro = rsTitulo.Fields("DS_BAIRRO_COBRANCA").Value
                                End If
                            Else
                                If Not IsDBNull(rsTitulo.Fields("DS_ENDERECO").Value) Then
                                    Sindicato_Endereco = rsTitulo.Fields("DS_ENDERECO").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("NR_NUMERO").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("NR_NUMERO").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_LETRA").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("DS_LETRA").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_COMPLEMENTO").Value) Then
                                    Sindicato_Endereco &= " " & rsTitulo.Fields("DS_COMPLEMENTO").Value
                                End If
                                If Not IsDBNull(rsTitulo.Fields("DS_BAIRRO").Value) Then
                                    Sindicato_Bairro = rsTitulo.Fields("DS_BAIRRO").Value
                                End If
                            End If

                            ' Street and neighbourhood are cut and padded to exactly 40 and 15
                            ' characters.
                            Texto.Write(Sindicato_Endereco.Substring(0, Math.Min(40, Sindicato_Endereco.Length)).PadRight(40, " "c)) 'Endereço

                            Texto.Write(Sindicato_Bairro.Substring(0, Math.Min(15, Sindicato_Bairro.Length)).PadRight(15, " "c)) 'Bairro
                            ' City, postal code and state come from the billing fields only when
                            ' both billing city and billing postal code are present; this choice
                            ' is independent of which street was used.
                            If Not IsDBNull(rsTitulo.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(rsTitulo.Fields("NR_CEP_COBRANCA").Value) Then
                                Sindicato_Cep = re.Replace(rsTitulo.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                                Sindicato_Cidade = rsTitulo.Fields("DS_CIDADE_COBRANCA").Value.ToString.Trim
                                Sindicato_Estado = rsTitulo.Fields("DS_UF_COBRANCA").Value.ToString
                            Else
                                Sindicato_Cep = re.Replace(rsTitulo.Fields("NR_CEP").Value.ToString.Trim, "")
                                Sindicato_Cidade = rsTitulo.Fields("DS_CIDADE").Value.ToString.Trim
                                Sindicato_Estado = rsTitulo.Fields("DS_UF").Value.ToString
                            End If

                            ' Digits-only postal code, left-padded to eight.
                            Texto.Write(Sindicato_Cep.PadLeft(8, "0"c)) 'CEP
                            Texto.Write(MetodosExtensao.RemoveAcentos(Sindicato_Cidade).PadRight(15, " "c)) 'Cidade
                            Texto.Write(Sindicato_Estado.PadRight(2, " "c)) 'Estado

                            ' A numeric CD_AVALISTA adds the guarantor's inscription type, number
                            ' and 40-character name; otherwise type 0, fifteen zeros and forty
                            ' spaces.
                            If IsNumeric(rsTitulo.Fields("CD_AVALISTA").Value) Then

                                Dim Cpf_Cnpj_Avalista As String = UtilitarioTexto.RemoverFormatacaoCnpjCpf(rsTitulo.Fields("NR_CPFCNPJ_AVALISTA").Value.ToString)

                                Texto.Write(If(Len(Cpf_Cnpj_Avalista) = 14, "2", "1")) 'Tipo de Inscrição Sacador/Avalista
                                Texto.Write(Cpf_Cnpj_Avalista.PadLeft(15, "0"c)) 'Nr Inscrição
                                Dim DS_AVALISTA = rsTitulo.Fields("DS_AVALISTA").Value.ToString()
                                Texto.Write(DS_AVALISTA.Substring(0, Math.Min(40, DS_AVALISTA.Length)).PadRight(40, " "c)) 'Nome do Sacador/Avalista
                            Else
                                Texto.Write("0")
                                Texto.Write(String.Empty.PadRight(15, "0"c))
                                Texto.Write(Space(40))
                            End If


                            Texto.Write(String.Empty.PadRight(3, "0"c))
                            Texto.Write(Space(20)) 'Endereço
                            Texto.Write(Space(8) + vbNewLine) 'CEP

                            ' Counts Q in the file total and advances the batch sequence for the
                            ' next record.
                            nr_TotalRegistroDetalhe += 1
                            nr_SequencialLote += 1

                            ' Segment R is written when the entity fine rate is above zero or the
                            ' title row's PR_MULTA_BOLETO converts to True, meaning it is nonzero.
                            If rsTitulo.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > CInt(0) OrElse rsTitulo.Fields("PR_MULTA_BOLETO").Value Then
                                Texto.Write("033") 'Código do Banco
                                Texto.Write("0001") 'Lote de Serviço
                                Texto.Write("3") 'Tipo de Registro
                                Texto.Write($"{nr_SequencialLote.ToString().PadLeft(5, "0"c)}") 'Número Sequencial de Registro Detalhe
                                Texto.Write("R") 'Cod. Segmento do Registro Detalhe
                                Texto.Write(" ") 'Uso Exclusivo FEBRABAN/CNAB
                                Texto.Write(rs.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c)) 'Código da Ocorrência
                                ' The second and third discount slots are zeroed, because any
                                ' discount has already gone in segment P.
                                Texto.Write("0")
                                Texto.Write("".PadLeft(8, "0"c))
                                Texto.Write("".PadLeft(15, "0"c)) 'Valor a ser concedido ou percentual de desconto a ser concedido
                                Texto.Write("0")
                                Texto.Write("".PadLeft(8, "0"c)) 'Data Limite p/ concessão do desconto
                                Texto.Write("".PadLeft(15, "0"c)) 'Valor do IOF Recolhido ou Percentual sobre o Valor Nominal a ser conc

                                Dim MostrarEmReais As Boolean = rsTitulo.Fields("X_MOSTRAR_VALOR_MULTA").Value
                                ' Here true gives 1 for an amount and false 2 for a percentage,
                                ' the reverse of the mapping used for the interest indicator in
                                ' segment P.
                                Texto.Write(If(MostrarEmReais, "1", "2")) 'Código da multa
                                Dim dataVencimento As DateTime = rsTitulo.Fields("DT_VENCIMENTO").Value
                                ' The fine date follows the same offset as the interest date: the
                                ' due date plus NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO days.
                                dataVencimento = dataVencimento.AddDays(rsTitulo.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value)
                                Texto.Write(Format(dataVencimento, "ddMMyyyy")) 'Data Multa

                                ' Fine rate follows the entity-first fallback, read through
                                ' DoubleValue with 0 as the default.
                                Dim multa As Double = 0.0
                                If DoubleValue(rsTitulo.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > CDbl(0) Then
                                    multa = DoubleValue(rsTitulo.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
                                Else
                                    multa = DoubleValue(rs.Fields("PR_MULTA_BOLETO"), 0)
                                End If


                                ' As an amount, write-offs use VL_PARCELA and others VL_SALDO
                                ' times the rate over 100. Under a comma-decimal culture, 100 at 2
                                ' percent formats as 0000000000002,00, and dropping the comma
                                ' gives 000000000000200; the percentage path formats 2 the same
                                ' way.
                                If MostrarEmReais Then
                                    Dim valor As Decimal
                                    If rsTitulo.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                        valor = CDec(rsTitulo.Fields("VL_PARCELA").Value)
                                    Else
                                        valor = CDec(rsTitulo.Fields("VL_SALDO").Value)
                                    End If
                                    Texto.Write(Replace(Format(CDbl(valor * multa / 100), "0000000000000.00"), ",", ""))
                                Else
                                    Texto.Write(Replace(Format(CDbl(multa), "0000000000000.00"), ",", ""))
                                End If

                                Texto.Write(Space(10)) 'Código da Moeda
                                Texto.Write(Space(40)) 'Uso Exclusivo FEBRABAN/CNAB
                                Texto.Write(Space(40)) 'Uso Exclusivo FEBRABAN/CNAB
                                Texto.Write(Space(20)) 'Uso Exclusivo FEBRABAN/CNAB

                                ' Write-off or return date is the due date plus
                                ' NR_DIAS_NAO_RECEBER days, or eight zeros when that is null.
                                If Not IsDBNull(rsTitulo.Fields("NR_DIAS_NAO_RECEBER").Value) Then
                                    Dim Calc_Dt_Baixa_Devolver As DateTime = rsTitulo.Fields("DT_VENCIMENTO").Value
                                    Texto.Write(Calc_Dt_Baixa_Devolver.AddDays(rsTitulo.Fields("NR_DIAS_NAO_RECEBER").Value).ToString("ddMMyyyy")) 'Data de Baixa / Devolução
                                Else
                                    Texto.Write("".PadLeft(8, "0"c))
                                End If

                                Texto.Write("".PadLeft(3, "0"c))
                                Texto.Write("".PadLeft(5, "0"c))
                                Texto.Write(Space(1)) 'Uso Exclusivo FEBRABAN/CNAB
                                Texto.Write("".PadLeft(12, "0"c))
                                Texto.Write(Space(1))
                                Texto.Write(Space(1))
                                Texto.Write("0")
                                Texto.Write(Space(9))

                                ' Advances the batch sequence and the file total for the R record
                                ' just completed.
                                nr_SequencialLote += 1
                                Texto.Write(vbNewLine)
                                nr_TotalRegistroDetalhe += 1

                            End If

                            rsTitulo.MoveNext()
                        End While

                        ' Only reached when titles existed; the convenio recordset stays open for
                        ' the UPDATE path.
                        rsTitulo.Close()
                        rsTitulo = Nothing
                    End If

                    ' Counts the batch trailer in both totals before it is written, so its
                    ' sequence value equals the batch's record count including header and trailer.
                    nr_TotalRegistroDetalhe += 1
                    nr_SequencialLote += 1


                    'Trailler do Lote
                    Texto.Write("033") 'Código do Banco
                    Texto.Write("0001") 'Lote de Serviço
                    Texto.Write("5") 'Tipo de Registro
                    Texto.Write(Space(9)) 'Uso Exclusivo FEBRABAN/CNAB
                    ' Record count of the batch, six digits; with two titles and one R segment it
                    ' is 7.
                    Texto.Write(nr_SequencialLote.ToString.PadLeft(6, "0"c)) 'Quantidade de Registros do Lote
                    Texto.Write(nr_TotalParcela.ToString().PadLeft(6, "0"c)) 'Quantidade Títulos em Cobrança
                    ' Total of the nominal values in cents, left-padded to 17 digits.
                    Texto.Write(vl_TotalRemessa.ToString.PadLeft(17, "0"c)) 'Valor Total Títulos em Carteira
                    Texto.Write(String.Empty.PadRight(6, "0"c))
                    Texto.Write("".PadLeft(17, "0"c))
                    Texto.Write(String.Empty.PadRight(6, "0"c))
                    Texto.Write(String.Empty.PadLeft(17, "0"c))
                    Texto.Write(String.Empty.PadRight(6, "0"c))
                    Texto.Write(String.Empty.PadLeft(17, "0"c))
                    Texto.Write(Space(8))
                    Texto.Write(Space(117) + vbNewLine)
                    ' Counts the file trailer before writing it, so the trailer's total includes
                    ' itself.
                    nr_TotalRegistroDetalhe += 1

                    'Trailler do Arquivo
                    Texto.Write("033") 'Código do Banco
                    Texto.Write("9999") 'Lote de Serviço
                    Texto.Write("9") 'Tipo de Registro
                    Texto.Write(Space(9)) 'Uso Exclusivo FEBRABAN/CNAB
                    ' Always one batch, matching the single batch 0001 above.
                    Texto.Write("000001") 'Quantidade de Lotes do arquivo
                    Texto.Write(nr_TotalRegistroDetalhe.ToString.PadLeft(6, "0"c)) 'Quantidade de Registros do Arquivo
                    Texto.Write(String.Empty.PadRight(6, "0"c))
                    Texto.Write(Space(205) + vbNewLine)
                    ' Closing flushes the file before any database change, so the counter is never
                    ' bumped for a file that failed to write.
                    Texto.Close()
                End If

                rs.Close()
                rs = Nothing

                frm_Principal.st_Status.Text = "Pronto."
                Application.DoEvents()

                ' Persists the remittance number used in both headers. This runs only after a
                ' successful write; an exception earlier in the Try skips it.
                CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS Set NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {0}", Cd_Convenio))

                ' Runs after the counter update; if it raises, the Catch still runs, but the
                ' written file and the new counter remain.
                Atualiza_Titulos_Gerados()

                MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."

            Catch excecao As Exception
                ' The writer is always assigned by this point, because the Try starts after it is
                ' created. Closing it flushes what was written, and the partial file stays on
                ' disk.
                If Texto IsNot Nothing Then
                    Texto.Close()
                End If
                ' The error message is passed together with the method name and the form name.
                Trata_Erros(excecao.Message + vbNewLine + "Natureza Do Evento:   " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
            End Try

        End If
    End Sub

#End Region

End Class
