' Writes a bank remittance file of fixed-width text records for the agreement typed in
' txt_Convenio, after the user picks where to save it. The agreement row from
' SRE_FINANCEIRO_BOLETOS_CONVENIO supplies the header fields. Every slip the current user has
' staged in SRE_TMP_FINANCEIRO_BOLETOS_REMESSA becomes a P segment and a Q segment, plus an R
' segment when a fine or interest rate is set, and batch and file trailers follow. Contador and
' qtdTipoRegistroTodos are shared across all those records so that sequence numbers and trailer
' counts agree. Only after the file is closed does the method raise NR_REMESSA, whose next value
' the headers already printed, and call Atualiza_Titulos_Gerados; any exception closes the writer
' and goes to Procedures.Trata_Erros.
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits Form

    ''' <summary>
    ''' Every record is built from many single Write calls and explicit CR LF pairs, so each field's
    ''' width comes from its own PadLeft, PadRight, Space or Format call; changing one width shifts
    ''' every later column of that record.
    ''' </summary>
    Private Sub GerarArquivoUnicred()
        Dim Arquivo As IO.StreamWriter
        Dim RsConvenio As New ADODB.Recordset
        Dim ComandoSql As String
        Dim RsBoletoRemessa As New ADODB.Recordset
        Dim Rs_AuxFat As New ADODB.Recordset
        Dim ArquivoSaida As New SaveFileDialog
        ' Contador advances after every P, Q and R record, and each of those records prints it.
        ' Example: the first P is 00001, and a slip with Q and R makes the next P 00004.
        Dim Contador As Integer = 1
        ' Multa, Juros and Dias_Protesto are refilled for each slip, from the slip row when its
        ' value is above zero and from the agreement row otherwise.
        Dim Multa As String = ""
        Dim Juros As String = ""
        Dim Dias_Protesto As String = ""
        ' The billing address, district, postal code, city and state locals are reassigned for
        ' every slip before the Q segment uses them.
        Dim Ds_Endereco_Cobranca As String = ""
        Dim Ds_Bairro_Cobranca As String = ""
        Dim Filial_Cep_Cobranca As String = ""
        Dim Filial_Cidade_Cobranca As String = ""
        Dim Filial_Estado_Cobranca As String = ""

        ' txt_Convenio must hold a whole number. CLng runs before the Try block, so text it cannot
        ' convert raises an exception that this method's Catch never sees.
        Dim Codigo_Convenio As Long = CLng(txt_Convenio.Text)

        Dim BancoCorrespondente_NrBanco As String = ""
        ' This rate is read from the agreement's checking account. Together with Juros, it decides
        ' the interest code in P segments and whether an R segment is written.
        Dim Percentual_Juros As String = ""

        ' This agreement-level flag picks the interest code (1 when True, 2 when False) and the
        ' form of the interest value in every P segment; the R segment uses the per-slip
        ' X_MOSTRAR_VALOR_MULTA instead.
        Dim mostrarValorMulta As Boolean = Funcoes.retornarValorConsulta(Of Boolean)(
                $"SELECT X_MOSTRAR_VALOR_MULTA " &
                $"FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS " &
                $"WHERE CD_CONVENIO = {Codigo_Convenio}", False, False)

        Dim qtdTipoRegistroQ = 0
        ' Counts the batch header, each P, Q and R segment and the batch trailer; the file trailer
        ' then adds two more, for the file header and for itself. Example: two slips that each
        ' have P, Q and R give 1 + 6 + 1 = 8 in the batch trailer and 10 in the file trailer.
        Dim qtdTipoRegistroTodos = 0

        ' Carries the main form's session, status controls and database connection settings into
        ' the Conexao object, which the Boleto instance needs at construction. Boleto is used
        ' below only for CN_DV calls.
        Dim conexao As New jalneMex.Conexao

        conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        conexao.Ds_UF = frm_Principal.st_UF.Text
        conexao.st_Status_Principal = frm_Principal.st_Status
        conexao.Tag_Exportacao = ""
        conexao.frm_Pai_Principal = frm_Principal
        conexao.CnBanco_Principal = ConexaoBd.CnBanco
        conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        conexao.X_Database_Log_Principal = Variaveis.X_Database_Log
        conexao.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        conexao.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        conexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        conexao.img_Menus_Principal = frm_Principal.img_Menus
        conexao.sta_Menu_Principal = frm_Principal.sta_Menu
        conexao.Loading_Principal = frm_Principal.Loading
        conexao.User_DB_Principal = ConexaoBd.User_DB
        conexao.Senha_DB_Principal = ConexaoBd.Senha_DB
        conexao.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        conexao.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        conexao.frm_Chamou_Principal = Variaveis.frm_Chamou

        Dim Boleto As New jalneMex.Boleto(conexao)
        ' The Remessas folder under the application directory is created up front because it is
        ' the dialog's starting folder whenever the agreement has no DS_CAMINHO_REMESSA.
        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If
        ArquivoSaida.Title = "Arquivo Texto"
        ' The suggested file name is built from the agreement code text, and the filter shows only
        ' .REM files.
        ArquivoSaida.FileName = GerarNomeArquivoUnicred(txt_Convenio.Text)
        ArquivoSaida.Filter = "Texto (*.REM) |*.REM"

        ' Looks up the configured output folder by Cd_Convenio, the same key the final NR_REMESSA
        ' update uses.
        Dim Ds_Caminho_Remessa As String = Funcoes.Busca_Campo_Tabela(
                System.Reflection.MethodBase.GetCurrentMethod().Name,
                Me.Name,
                "DS_CAMINHO_REMESSA",
                "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                "CD_CONVENIO = " & Cd_Convenio,
                "",
                ""
            )

        ' A non-blank configured folder is created if it is missing and then becomes the starting
        ' folder, so a new path stored in the table works without manual setup.
        If Microsoft.VisualBasic.Trim(Ds_Caminho_Remessa) <> "" Then
            If Not System.IO.Directory.Exists(Ds_Caminho_Remessa) Then
                System.IO.Directory.CreateDirectory(Ds_Caminho_Remessa)
            End If

            ArquivoSaida.InitialDirectory = Ds_Caminho_Remessa
        Else
            ArquivoSaida.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog or confirming a blank name ends the method without writing or
        ' updating anything.
        If ArquivoSaida.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Microsoft.VisualBasic.Trim(ArquivoSaida.FileName) <> "" Then
                Try
                    ' DoEvents after each status change lets the label repaint, since all the work
                    ' runs on the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()
                    ' Every header field and every agreement-level field in the per-slip records
                    ' is read through this With block, from the first row of the agreement view.
                    With RsConvenio
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount report the real number of rows,
                        ' which the empty test below depends on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ComandoSql = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO " &
                         "WHERE CD_CONVENIO = " & Codigo_Convenio

                        Procedures.Abrir_RecordSet(
                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name,
                            0,
                            RsConvenio,
                            ComandoSql
                        )

                        ' With no agreement row the writer is never created, so Arquivo stays
                        ' Nothing and the NR_REMESSA update and Atualiza_Titulos_Gerados are
                        ' skipped.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()
                            ' Removes every run of non-digits. It is used for postal codes, so
                            ' "12345-678" becomes "12345678".
                            Dim RegexObj As New Regex("[^0-9]+")

                            ' One server timestamp feeds the header date and time and the batch
                            ' header dates, so all of them agree.
                            Dim dataHoraServidor As Date = Funcoes.Busca_DataHora_Servidor(4)

                            Dim cpfCnpjDone As String = UtilitarioTexto.RemoverFormatacaoCnpjCpf(.Fields("NR_CPFCNPJ_FILIAL").Value.ToString())

                            ' Encoding.ASCII writes each non-ASCII character as '?', so the payer
                            ' and guarantor names and the city go through RemoveAcentos first. It
                            ' also keeps one byte per character, which the fixed positions depend on.
                            Arquivo = New IO.StreamWriter(ArquivoSaida.FileName, False, System.Text.Encoding.ASCII)

                            ' The value is empty when the agreement has no
                            ' CD_BANCO_CORRESPONDENTE, and that empty value switches headers and
                            ' trailers to the 091 code and picks the field variants written below.
                            ' If the lookup yields Nothing, VB string comparison treats it as
                            ' empty as well.
                            BancoCorrespondente_NrBanco = If(
                            Not IsDBNull(.Fields("CD_BANCO_CORRESPONDENTE").Value),
                            Funcoes.retornarValorConsulta(Of String)(
                                    $"SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {.Fields("CD_BANCO_CORRESPONDENTE").Value}", Nothing, False),
                            "")

                            ' Read once per run and reused for every slip.
                            Percentual_Juros = Funcoes.retornarValorConsulta(Of String)(
                                $"SELECT PR_JUROS_BOLETO FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {.Fields("CD_CONTA_CORRENTE").Value}", Nothing, False)

                            ' File header record: bank code, lot 0000 and record type 0, then the
                            ' company's document, branch, account and name fields.
                            Arquivo.Write(If(BancoCorrespondente_NrBanco <> "", BancoCorrespondente_NrBanco, "091"))
                            Arquivo.Write("0000")
                            Arquivo.Write("0")
                            Arquivo.Write(Space(9))

                            ' A length of 14 writes type 2 and any other length writes type 1. An
                            ' 11-character number is then written as "000" followed by the number
                            ' in the 14-column field below.
                            If Len(cpfCnpjDone) = 14 Then
                                Arquivo.Write("2")
                            Else
                                Arquivo.Write("1")
                            End If

                            Arquivo.Write(cpfCnpjDone.PadLeft(14, "0"c))

                            .Fields("NR_CONVENIO").Value.ToString()
                            Arquivo.Write(Space(20))
                            ' Branch and account numbers are left-padded with zeros, but the _DV
                            ' fields are written exactly as stored, so their stored length sets
                            ' their width.
                            Arquivo.Write(.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c))
                            Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            Arquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c))
                            Arquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                            Arquivo.Write("0")
                            Dim dsFilial As String = .Fields("DS_FILIAL").Value.ToString()
                            ' The name is cut to 30 characters and right-padded with spaces: a
                            ' 45-character name loses its last 15, and a 12-character one gains 18
                            ' spaces.
                            Arquivo.Write(dsFilial.Substring(0, Math.Min(30, dsFilial.Length)).PadRight(30, " "c))
                            Dim padraoBoleto As String = "UNICRED"
                            ' The constant is 7 characters long, so 23 spaces follow it.
                            Arquivo.Write(padraoBoleto.Substring(0, Math.Min(30, padraoBoleto.Length)).PadRight(30, " "c))
                            Arquivo.Write(Space(10))
                            Arquivo.Write("1")
                            Arquivo.Write(dataHoraServidor.ToString("ddMMyyyy"))
                            Arquivo.Write(dataHoraServidor.ToString("HHmmss"))
                            ' The sequence printed is NR_REMESSA + 1, so a stored 41 writes
                            ' "000042". The stored value is raised only after the file is
                            ' complete, so a failed run leaves the next attempt with the same
                            ' number.
                            Arquivo.Write((.Fields("NR_REMESSA").Value + 1).ToString().PadLeft(6, "0"c))
                            Arquivo.Write("085")
                            Arquivo.Write("00000")
                            ' Without a correspondent bank, this field is CD_OPERACAO formatted to
                            ' three digits, or "000" when it is null. With a correspondent bank,
                            ' it is the first three characters of DS_PARAM_MOVIMENTO, or 113 when
                            ' that value is null or empty.
                            If BancoCorrespondente_NrBanco = "" Then
                                If Not IsDBNull(.Fields("CD_OPERACAO").Value) Then
                                    Arquivo.Write(Microsoft.VisualBasic.Format(.Fields("CD_OPERACAO").Value, "000"))
                                Else
                                    Arquivo.Write("000")
                                End If
                            Else
                                ' AndAlso keeps String.IsNullOrEmpty from ever receiving a DBNull.
                                If Not IsDBNull(.Fields("DS_PARAM_MOVIMENTO").Value) AndAlso Not String.IsNullOrEmpty(.Fields("DS_PARAM_MOVIMENTO").Value) Then
                                    Arquivo.Write(Strings.Mid(.Fields("DS_PARAM_MOVIMENTO").Value, 1, 3))
                                Else
                                    Arquivo.Write("113")
                                End If
                            End If
                            Arquivo.Write(Space(18))
                            Arquivo.Write(Space(20))
                            ' Each record ends with an explicit CR LF because the writer is only
                            ' ever called with Write.
                            Arquivo.Write(Space(27) & Chr(13) & Chr(10))


                            ' Batch header: lot 0001 and record type 1, followed by fixed codes
                            ' and the company fields again, this time with the document padded to
                            ' 15 columns.
                            Arquivo.Write(If(BancoCorrespondente_NrBanco <> "", BancoCorrespondente_NrBanco, "091"))
                            Arquivo.Write("0001")
                            Arquivo.Write("1")
                            Arquivo.Write("R")
                            Arquivo.Write("01")
                            Arquivo.Write(Space(2))
                            Arquivo.Write("044")
                            Arquivo.Write(Space(1))
                            ' The batch header counts toward the batch trailer total but takes no
                            ' Contador number, so the first detail record is still 00001.
                            qtdTipoRegistroTodos = qtdTipoRegistroTodos + 1
                            qtdTipoRegistroQ = qtdTipoRegistroQ + 1
                            If Len(cpfCnpjDone) = 14 Then
                                Arquivo.Write("2")
                            Else
                                Arquivo.Write("1")
                            End If
                            ' This is the same document as in the file header but padded to 15, so
                            ' a 14-character number gains one leading zero.
                            Arquivo.Write(cpfCnpjDone.PadLeft(15, "0"c))
                            Arquivo.Write(Space(20))
                            Arquivo.Write(.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c))
                            Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            Arquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c))
                            Arquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                            Arquivo.Write("0")
                            Arquivo.Write(dsFilial.Substring(0, Math.Min(30, dsFilial.Length)).PadRight(30, " "c))
                            Arquivo.Write(Space(40))
                            Arquivo.Write(Space(40))
                            ' The same NR_REMESSA + 1, padded to 8 here: a stored 41 writes
                            ' "00000042".
                            Arquivo.Write((.Fields("NR_REMESSA").Value + 1).ToString().PadLeft(8, "0"c))
                            Arquivo.Write(dataHoraServidor.ToString("ddMMyyyy"))
                            ' The second date is filled only when a correspondent bank is set;
                            ' otherwise 8 spaces keep the width.
                            Arquivo.Write(If(BancoCorrespondente_NrBanco = "", Space(8), dataHoraServidor.ToString("ddMMyyyy")))
                            Arquivo.Write("00")
                            Arquivo.Write(Space(30) & Chr(13) & Chr(10))

                            ' Loads the slips staged for the current user. The query filters only
                            ' by CD_USUARIO, so every row this user left in the temporary view
                            ' goes into this file.
                            With Rs_AuxFat
                                .ActiveConnection = ConexaoBd.CnBanco
                                ' The client-side cursor again makes RecordCount accurate for the
                                ' row test below.
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                ComandoSql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA " &
                        "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario

                                Procedures.Abrir_RecordSet(
                                    System.Reflection.MethodBase.GetCurrentMethod().Name,
                                    Me.Name,
                                    0,
                                    Rs_AuxFat,
                                    ComandoSql
                                )
                            End With

                            ' Reassigned for each slip before the Q segment writes it.
                            Dim entidadeCpfCnpjDone As String = ""

                            ' With no staged rows, the batch holds only its header and trailer,
                            ' yet the file is still closed, NR_REMESSA raised and the success
                            ' message shown.
                            If Rs_AuxFat.RecordCount > 0 Then
                                ' Both strings start as "0" through implicit conversion and are
                                ' overwritten for each slip in the P segment.
                                Dim Nosso_Numero As String = 0
                                Dim DV_NOSSONUMERO As String = 0
                                While Not Rs_AuxFat.EOF
                                    ' For fine, interest and protest days, the slip's own value
                                    ' wins when it is above zero; otherwise the agreement value is
                                    ' used. Example: an entity fine of 0 and an agreement fine of
                                    ' 2 give Multa 2. These columns must be non-null, because CDbl
                                    ' of a DBNull raises and ends the run in the Catch.
                                    If CDbl(Rs_AuxFat.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                        Multa = Rs_AuxFat.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                    Else
                                        Multa = RsConvenio.Fields("PR_MULTA_BOLETO").Value
                                    End If
                                    ' Multa keeps its Standard-format text: 2 becomes "2.00", or
                                    ' "2,00" in a comma-decimal culture. CDbl parses it back in
                                    ' the R segment test.
                                    Multa = Microsoft.VisualBasic.Format(CDbl(Multa), "Standard")
                                    If CDbl(Rs_AuxFat.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                        Juros = Rs_AuxFat.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                    Else
                                        Juros = RsConvenio.Fields("PR_JUROS_BOLETO").Value
                                    End If
                                    If CDbl(Rs_AuxFat.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                        Dias_Protesto = Rs_AuxFat.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                    Else
                                        Dias_Protesto = RsConvenio.Fields("NR_DIAS_PROTESTO").Value
                                    End If
                                    If CDbl(Rs_AuxFat.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                        Dim Valor_desconto_Dias As String = Rs_AuxFat.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    Else
                                        Dim Valor_desconto_Dias As String = RsConvenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    End If
                                    ' Shows the document number as eight digits; CDbl requires
                                    ' NR_DOCUMENTO to be numeric.
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Microsoft.VisualBasic.Format(CDbl(Rs_AuxFat.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                    Application.DoEvents()

                                    ' P segment: bank code, lot 0001, type 3, the shared Contador
                                    ' sequence and segment letter P.
                                    Arquivo.Write(If(BancoCorrespondente_NrBanco = "", "091", BancoCorrespondente_NrBanco))
                                    Arquivo.Write("0001")
                                    Arquivo.Write("3")
                                    Arquivo.Write(Contador.ToString.PadLeft(5, "0"c))
                                    Arquivo.Write("P")
                                    Arquivo.Write(Space(1))

                                    Dim Comando_Cnab As String

                                    ' The query has no slip-specific condition, so every slip gets
                                    ' the same command code, with "00" passed as the second
                                    ' argument. PadLeft widens a one-character code but never cuts
                                    ' a longer one.
                                    Comando_Cnab = Funcoes.retornarValorConsulta(Of String)("SELECT CD_COMANDO FROM TBL_FINANCEIRO_BOLETOS_COMANDOS WHERE NR_BANCO = '091'", "00", False)

                                    Arquivo.Write(Comando_Cnab.PadLeft(2, "0"c))
                                    Arquivo.Write(.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"c))
                                    Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                                    Arquivo.Write(.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"c))
                                    Arquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                                    Arquivo.Write(Space(1))
                                    ' When the agreement does not generate the number, both parts
                                    ' are "0", so the field written below is eleven zeros.
                                    If .Fields("X_GERANOSSONUMERO").Value = False Then
                                        Nosso_Numero = 0
                                        DV_NOSSONUMERO = 0
                                    Else
                                        Nosso_Numero = Rs_AuxFat.Fields("NR_NOSSO_NUMERO").Value
                                        ' CN_DV receives different input in each case. With a
                                        ' correspondent bank, it gets the two-digit carteira
                                        ' joined to the number padded to 11 digits, plus "237" and
                                        ' 7: carteira 9 and number 123 give "0900000000123".
                                        ' Without one, it gets the raw number with "091" and 9.
                                        If BancoCorrespondente_NrBanco <> "" Then
                                            DV_NOSSONUMERO = Boleto.CN_DV(
                                                Microsoft.VisualBasic.Format(CDbl(.Fields("NR_CARTEIRA").Value), "00") & Microsoft.VisualBasic.Format(CDbl(Nosso_Numero), "00000000000"),
                                                "237",
                                                False,
                                                7
                                                )
                                        Else
                                            DV_NOSSONUMERO = Boleto.CN_DV(
                                                Nosso_Numero,
                                                "091",
                                                False,
                                                9
                                                )
                                        End If
                                    End If
                                    ' The number and the value CN_DV returned are joined and
                                    ' left-padded to 11: "123456" and "7" write "00001234567".
                                    ' PadLeft never cuts a longer value.
                                    Arquivo.Write((Nosso_Numero & DV_NOSSONUMERO).PadLeft(11, "0"c))
                                    Arquivo.Write(Space(8))
                                    Dim Ds_Carteira As String = .Fields("NR_CARTEIRA").Value.ToString()
                                    ' Only the first two characters of the carteira are kept,
                                    ' zero-padded: "9" writes "09" and "109" writes "10".
                                    Arquivo.Write(Ds_Carteira.Substring(0, Math.Min(2, Ds_Carteira.Length)).PadLeft(2, "0"c))
                                    Arquivo.Write("0")
                                    Arquivo.Write("0")
                                    Arquivo.Write("0")
                                    Arquivo.Write("0")

                                    ' Rows flagged for write-off or for a due-date change take the
                                    ' first layout, which identifies the title by Nosso_Numero.
                                    ' Every other row takes the second layout, which uses document
                                    ' and installment.
                                    If Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or
                                       Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                        ' Here the number is padded without its DV, so "123456"
                                        ' becomes nine zeros followed by 123456, 15 characters in
                                        ' all.
                                        Arquivo.Write(Nosso_Numero.PadLeft(15, "0"c))
                                        ' The due date is sent only for a due-date change that is
                                        ' not also a write-off; every other case writes eight
                                        ' zeros.
                                        If Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                            Arquivo.Write(CDate(Rs_AuxFat.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                        Else
                                            Arquivo.Write("00000000")
                                        End If
                                        ' The amount is written in cents and truncated by Int. A
                                        ' write-off uses VL_PARCELA and anything else uses
                                        ' VL_SALDO, so 10.555 becomes 1055, written as
                                        ' "000000000001055".
                                        If Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                            Arquivo.Write(Int(Rs_AuxFat.Fields("VL_PARCELA").Value * 100).ToString.PadLeft(15, "0"c))
                                        Else
                                            Arquivo.Write(Int(Rs_AuxFat.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c))
                                        End If
                                        Arquivo.Write("00000")
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write(Space(2))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write("00000000")
                                        ' Interest code: 3 when either Juros or Percentual_Juros
                                        ' is zero, otherwise 1 or 2 according to
                                        ' mostrarValorMulta. Example: Juros 2 and Percentual_Juros
                                        ' 1 with the flag False write 2.
                                        If CDbl(Juros) = 0 OrElse CDbl(Percentual_Juros) = 0 Then
                                            Arquivo.Write("3")
                                        ElseIf mostrarValorMulta = False Then
                                            Arquivo.Write("2")
                                        ElseIf mostrarValorMulta = True Then
                                            Arquivo.Write("1")
                                        End If
                                        Arquivo.Write("00000000")
                                        ' With mostrarValorMulta False the value is Juros itself;
                                        ' with True it is VL_SALDO times Juros.
                                        If mostrarValorMulta = False Then
                                            If CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0 Then
                                                ' Juros is rounded to a whole number in a 15-digit
                                                ' mask, so 2 writes "000000000000002".
                                                Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Juros), "000000000000000"))
                                                GoTo PularLinha
                                            End If
                                        ElseIf mostrarValorMulta = True Then
                                            If CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0 Then
                                                ' The product's text has its commas removed and is
                                                ' padded to 15: VL_SALDO 100 and Juros 2 give 200,
                                                ' written as "000000000000200".
                                                Arquivo.Write((Rs_AuxFat.Fields("VL_SALDO").Value * CDbl(Juros)).ToString.Replace(",", "").PadLeft(15, "0"c))
                                            End If
                                        End If
                                        ' Writes the zero value when neither rate is positive.
                                        ' Together with the branches above, this writes the field
                                        ' exactly once on every path.
                                        If Not (CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0) Then
                                            Arquivo.Write("".PadLeft(15, "0"c))
                                        End If
' Both value paths rejoin here for the remaining fixed fields.
PularLinha:
                                        ' Fixed zero fields with widths 1, 8, 15, 15 and 15.
                                        Arquivo.Write(("0"))
                                        Arquivo.Write(("".PadLeft(8, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        ' Two spaces right-padded with zeros to 14, then 11
                                        ' spaces, make 25 columns, the same width the second
                                        ' layout fills with its CR identifier.
                                        Arquivo.Write(("  ".PadRight(14, "0"c)) & Space(11))
                                        ' Writes code 2 when DS_PROTESTAR is "S" and 3 otherwise.
                                        ' The days are written with at least two digits in both
                                        ' cases, so 5 writes "05" but 120 writes three characters.
                                        If .Fields("DS_PROTESTAR").Value = "S" Then
                                            Arquivo.Write("2")
                                            Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Dias_Protesto), "00"))
                                        Else
                                            Arquivo.Write("3")
                                            Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Dias_Protesto), "00"))
                                        End If

                                        Arquivo.Write("0")
                                        Arquivo.Write(Space(3))
                                        Arquivo.Write(Space(2))
                                        Arquivo.Write("".PadLeft(10, "0"c))
                                        Arquivo.Write(Space(0) & Chr(13) & Chr(10))

                                    Else
                                        ' The document is padded to 13 and the installment to 2,
                                        ' for 15 columns together: document 4521 with installment
                                        ' 3 writes "0000000004521" and then "03".
                                        Arquivo.Write(Rs_AuxFat.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(13, "0"c) & (Rs_AuxFat.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"c)))
                                        Arquivo.Write(CDate(Rs_AuxFat.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                        ' Saldo in cents, truncated: 250.5 writes
                                        ' "000000000025050".
                                        Arquivo.Write(Int(Rs_AuxFat.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"c))
                                        Arquivo.Write("00000")
                                        ' These agreement fields are written raw, so their stored
                                        ' length sets their width.
                                        Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                                        Arquivo.Write(Space(2))
                                        Arquivo.Write(.Fields("DS_ACEITE").Value)
                                        Arquivo.Write(CDate(Rs_AuxFat.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))
                                        ' The same interest-code rule as in the first layout.
                                        If CDbl(Juros) = 0 OrElse CDbl(Percentual_Juros) = 0 Then
                                            Arquivo.Write("3")
                                        ElseIf mostrarValorMulta = False Then
                                            Arquivo.Write("2")
                                        ElseIf mostrarValorMulta = True Then
                                            Arquivo.Write("1")
                                        End If
                                        Arquivo.Write("00000000")
                                        If mostrarValorMulta = False Then
                                            If CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0 Then
                                                Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Juros), "000000000000000"))
                                                GoTo PularLinhaAterior
                                            End If
                                        ElseIf mostrarValorMulta = True Then
                                            If CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0 Then
                                                ' Here the rate is divided by 100, and the result
                                                ' goes through Standard format before commas are
                                                ' dropped. In a comma-decimal culture, VL_SALDO 1000
                                                ' with Juros 2 gives 20, formatted as "20,00" and
                                                ' written as "000000000002000".
                                                Arquivo.Write(Microsoft.VisualBasic.Format(
                                                    Rs_AuxFat.Fields("VL_SALDO").Value * (CDbl(Juros) / 100), "Standard").Replace(",", "").PadLeft(15, "0"c)
                                                )
                                            End If
                                        End If
                                        If Not (CDbl(Juros) > 0 OrElse CDbl(Percentual_Juros) > 0) Then
                                            Arquivo.Write("".PadLeft(15, "0"c))
                                        End If
PularLinhaAterior:
                                        Arquivo.Write(("0"))
                                        Arquivo.Write(("".PadLeft(8, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        Arquivo.Write(("".PadLeft(15, "0"c)))
                                        ' "CR", then the launch code and the installment each
                                        ' padded to 6, then 11 spaces make 25 columns, matching
                                        ' the first layout. CD_LANCAMENTO 812 with installment 2
                                        ' writes "CR000812000002" followed by the spaces.
                                        Arquivo.Write(String.Format(
                                             "CR{0}{1}{2}",
                                             Rs_AuxFat.Fields("CD_LANCAMENTO").Value.ToString.PadLeft(6, "0"c),
                                             Rs_AuxFat.Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0"c), Space(11)))
                                        If .Fields("DS_PROTESTAR").Value = "S" Then
                                            Arquivo.Write("2")
                                            Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Dias_Protesto), "00"))
                                        Else
                                            Arquivo.Write("3")
                                            Arquivo.Write(Microsoft.VisualBasic.Format(CDbl(Dias_Protesto), "00"))
                                        End If
                                        Arquivo.Write("0")
                                        Arquivo.Write(Space(3))
                                        ' Writes "09" where the first layout writes two spaces.
                                        Arquivo.Write("09")
                                        Arquivo.Write("".PadLeft(10, "0"c))
                                        Arquivo.Write(Space(0) & Chr(13) & Chr(10))
                                    End If


                                    ' There is one increment per record written, so the Q segment
                                    ' that follows takes the next number.
                                    Contador = Contador + 1
                                    qtdTipoRegistroTodos = qtdTipoRegistroTodos + 1
                                    qtdTipoRegistroQ = qtdTipoRegistroQ + 1

                                    ' The bank code is looked up again for this record instead of
                                    ' reusing BancoCorrespondente_NrBanco; the same query runs for
                                    ' every Q and R segment and for the file trailer.
                                    If Not IsDBNull(.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                        Arquivo.Write(Funcoes.retornarValorConsulta(Of String)(
                                            $"SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {.Fields("CD_BANCO_CORRESPONDENTE").Value}", Nothing, False))
                                    Else
                                        Arquivo.Write("091")
                                    End If
                                    Arquivo.Write("0001")
                                    Arquivo.Write("3")
                                    Arquivo.Write(Contador.ToString.PadLeft(5, "0"c))
                                    Arquivo.Write("Q")
                                    Arquivo.Write(Space(1))
                                    Arquivo.Write("01")
                                    ' Payer document: a 14-character value writes type 2 and gains
                                    ' one leading zero when padded to 15, while an 11-character
                                    ' value writes type 1 and gains four zeros.
                                    entidadeCpfCnpjDone = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rs_AuxFat.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString())
                                    If Len(entidadeCpfCnpjDone) = 14 Then
                                        Arquivo.Write("2")
                                    Else
                                        Arquivo.Write("1")
                                    End If
                                    Arquivo.Write(entidadeCpfCnpjDone.PadLeft(15, "0"c))
                                    ' The name is cut or space-padded to exactly 40 columns.
                                    Dim Entidade As String = Rs_AuxFat.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()
                                    Arquivo.Write(Entidade.Substring(0, Math.Min(40, Entidade.Length)).PadRight(40, " "c))
                                    ' Cleared for each slip so that a slip without address columns
                                    ' does not inherit the previous slip's values.
                                    Ds_Endereco_Cobranca = ""
                                    Ds_Bairro_Cobranca = ""
                                    ' A non-null DS_ENDERECO_COBRANCA selects the billing columns;
                                    ' otherwise the main address columns are used. Each non-null
                                    ' part is appended after a space, and the district goes both
                                    ' into the address and into its own field. Example: street
                                    ' "Rua A", number 10 and district "Centro" give "Rua A 10
                                    ' Centro".
                                    If Not IsDBNull(Rs_AuxFat.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            Ds_Endereco_Cobranca = Rs_AuxFat.Fields("DS_ENDERECO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("NR_NUMERO_COBRANCA").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("NR_NUMERO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_LETRA_COBRANCA").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_LETRA_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_COMPLEMENTO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_BAIRRO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                            Ds_Bairro_Cobranca = Rs_AuxFat.Fields("DS_BAIRRO_COBRANCA").Value
                                        End If

                                    Else
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_ENDERECO").Value) Then
                                            Ds_Endereco_Cobranca = Rs_AuxFat.Fields("DS_ENDERECO").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("NR_NUMERO").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("NR_NUMERO").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_LETRA").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_LETRA").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_COMPLEMENTO").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_COMPLEMENTO").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_BAIRRO").Value) Then
                                            Ds_Endereco_Cobranca = Ds_Endereco_Cobranca & " " & Rs_AuxFat.Fields("DS_BAIRRO").Value
                                        End If
                                        If Not IsDBNull(Rs_AuxFat.Fields("DS_BAIRRO").Value) Then
                                            Ds_Bairro_Cobranca = Rs_AuxFat.Fields("DS_BAIRRO").Value
                                        End If
                                    End If
                                    ' The address is cut to 40 columns and the district to 15,
                                    ' each right-padded with spaces.
                                    Arquivo.Write(Ds_Endereco_Cobranca.Substring(0, Math.Min(40, Ds_Endereco_Cobranca.Length)).PadRight(40, " "c))
                                    Arquivo.Write(Ds_Bairro_Cobranca.Substring(0, Math.Min(15, Ds_Bairro_Cobranca.Length)).PadRight(15, " "c))

                                    ' City, postal code and state come from the billing columns
                                    ' only when both the billing city and the billing postal code
                                    ' are non-null. This test is separate from the address test
                                    ' above, so the address and the city can come from different
                                    ' sets of columns.
                                    If Not IsDBNull(Rs_AuxFat.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rs_AuxFat.Fields("NR_CEP_COBRANCA").Value) Then
                                        ' Non-digits are removed here and the result is
                                        ' left-padded to 8 below, so "1234-567" becomes
                                        ' "01234567".
                                        Filial_Cep_Cobranca = RegexObj.Replace(Rs_AuxFat.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                                        Filial_Cidade_Cobranca = Rs_AuxFat.Fields("DS_CIDADE_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                        ' A null state converts to an empty string and is written
                                        ' as two spaces; PadRight never cuts a longer value.
                                        Filial_Estado_Cobranca = Rs_AuxFat.Fields("DS_UF_COBRANCA").Value.ToString
                                    Else
                                        Filial_Cep_Cobranca = RegexObj.Replace(Rs_AuxFat.Fields("NR_CEP").Value.ToString.Trim, "")
                                        Filial_Cidade_Cobranca = Rs_AuxFat.Fields("DS_CIDADE").Value.ToString.Trim.RemoveAcentos()
                                        Filial_Estado_Cobranca = Rs_AuxFat.Fields("DS_UF").Value.ToString
                                    End If

                                    Arquivo.Write(Filial_Cep_Cobranca.PadLeft(8, "0"c))
                                    Arquivo.Write(Filial_Cidade_Cobranca.Substring(0, Math.Min(15, Filial_Cidade_Cobranca.Length)).PadRight(15, " "c))
                                    Arquivo.Write(Filial_Estado_Cobranca.PadRight(2, " "c))

                                    ' IsNumeric is False for a null CD_AVALISTA, so slips without
                                    ' a guarantor write 1 + 15 + 40 filler columns, the same width
                                    ' as the guarantor fields.
                                    If IsNumeric(Rs_AuxFat.Fields("CD_AVALISTA").Value) Then
                                        Dim cpfCnpjAvalistaDone As String = UtilitarioTexto.RemoverFormatacaoCnpjCpf(Rs_AuxFat.Fields("NR_CPFCNPJ_AVALISTA").Value.ToString())

                                        If Len(cpfCnpjAvalistaDone) = 14 Then
                                            Arquivo.Write("2")
                                        Else
                                            Arquivo.Write("1")
                                        End If
                                        Arquivo.Write(cpfCnpjAvalistaDone.PadLeft(15, "0"c))

                                        Dim avalista As String = Rs_AuxFat.Fields("DS_AVALISTA").Value.ToString().RemoveAcentos()
                                        Arquivo.Write(avalista.Substring(0, Math.Min(40, avalista.Length)).PadRight(40, " "c))
                                    Else
                                        Arquivo.Write("0")
                                        Arquivo.Write("000000000000000")
                                        Arquivo.Write(Space(40))
                                    End If
                                    ' 30 columns of filler come before the CR LF that ends the Q
                                    ' segment.
                                    Arquivo.Write(Space(3))
                                    Arquivo.Write(Space(20))
                                    Arquivo.Write(Space(7))
                                    Arquivo.Write(Chr(13) & Chr(10))
                                    Contador = Contador + 1
                                    qtdTipoRegistroTodos = qtdTipoRegistroTodos + 1
                                    qtdTipoRegistroQ = qtdTipoRegistroQ + 1

                                    ' An R segment is written only when the slip's fine or the
                                    ' account's interest rate is positive. It takes the next
                                    ' Contador value, so the next slip's P number depends on
                                    ' whether this segment was written.
                                    If CDbl(Multa) > 0 OrElse CDbl(Percentual_Juros) > 0 Then

                                        If Not IsDBNull(.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                            Arquivo.Write(Funcoes.retornarValorConsulta(Of String)(
                                            $"SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {.Fields("CD_BANCO_CORRESPONDENTE").Value}", Nothing, False))
                                        Else
                                            Arquivo.Write("091")
                                        End If
                                        Arquivo.Write("0001")
                                        Arquivo.Write("3")
                                        Arquivo.Write(Contador.ToString.PadLeft(5, "0"c))
                                        Arquivo.Write("R")
                                        Arquivo.Write(Space(1))
                                        ' The command code here comes from the agreement row, not
                                        ' from the Comando_Cnab value the P segment used.
                                        Arquivo.Write(.Fields("CD_COMANDO").Value.ToString.PadLeft(2, "0"c))
                                        Arquivo.Write("0")
                                        Arquivo.Write("".PadLeft(8, "0"c))
                                        Arquivo.Write("".PadLeft(15, "0"c))
                                        Arquivo.Write("0")
                                        Arquivo.Write("".PadLeft(8, "0"c))
                                        Arquivo.Write("".PadLeft(15, "0"c))

                                        ' This per-slip flag is separate from mostrarValorMulta:
                                        ' True writes code 1 and a fine amount, False writes code
                                        ' 2 and the percentage.
                                        Dim exibirValorMulta As Boolean = CType(Rs_AuxFat.Fields("X_MOSTRAR_VALOR_MULTA").Value, Boolean)

                                        If exibirValorMulta Then
                                            Arquivo.Write("1")
                                        Else
                                            Arquivo.Write("2")
                                        End If

                                        Dim dataMulta As Date = CDate(Rs_AuxFat.Fields("DT_VENCIMENTO").Value)

                                        dataMulta = dataMulta.AddDays(CDbl(Rs_AuxFat.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value))

                                        Arquivo.Write("0000000")

                                        ' The fine percentage follows the same rule as Multa: the
                                        ' slip's value when it is above zero, otherwise the
                                        ' agreement's PR_MULTA_BOLETO.
                                        Dim valorPercentualUtilizar As Double = 0

                                        If Funcoes.DoubleValue(Rs_AuxFat.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0) > 0 Then
                                            valorPercentualUtilizar = Funcoes.DoubleValue(Rs_AuxFat.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0)
                                        Else
                                            valorPercentualUtilizar = Funcoes.DoubleValue(.Fields("PR_MULTA_BOLETO"), 0)
                                        End If

                                        If exibirValorMulta Then

                                            Dim valorDocumentoUsar As Decimal

                                            ' The base amount follows the P segment rule:
                                            ' VL_PARCELA for a write-off, VL_SALDO otherwise.
                                            If Rs_AuxFat.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                valorDocumentoUsar = Rs_AuxFat.Fields("VL_PARCELA").Value
                                            Else
                                                valorDocumentoUsar = Rs_AuxFat.Fields("VL_SALDO").Value
                                            End If

                                            ' The amount is base × percentage / 100, formatted
                                            ' with a 14.2 mask and the comma removed. In a
                                            ' comma-decimal culture, 500 at 2 gives
                                            ' "00000000000010,00", written as "0000000000001000".
                                            Arquivo.Write(Replace(Microsoft.VisualBasic.Format((
                                                Convert.ToDouble(valorDocumentoUsar) * valorPercentualUtilizar) / 100,
                                                "00000000000000.00"), ",", ""))
                                        Else
                                            ' The percentage itself uses the same mask, so 2
                                            ' becomes "0000000000000200" in a comma-decimal
                                            ' culture.
                                            Arquivo.Write(Replace(Microsoft.VisualBasic.Format(
                                                 valorPercentualUtilizar,
                                                 "00000000000000.00"), ",", ""))
                                        End If

                                        ' Zero and blank filler up to the CR LF that closes the R
                                        ' segment.
                                        Arquivo.Write(Space(10))
                                        Arquivo.Write(Space(40))
                                        Arquivo.Write(Space(40))
                                        Arquivo.Write(Space(20))
                                        Arquivo.Write("".PadLeft(8, "0"c))
                                        Arquivo.Write("".PadLeft(3, "0"c))
                                        Arquivo.Write("".PadLeft(5, "0"c))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write("".PadLeft(12, "0"c))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write("0")
                                        Arquivo.Write(Space(9))
                                        Arquivo.Write(Chr(13) & Chr(10))
                                        Contador = Contador + 1
                                        qtdTipoRegistroTodos = qtdTipoRegistroTodos + 1
                                        qtdTipoRegistroQ = qtdTipoRegistroQ + 1
                                    End If

                                    ' Advancing the cursor is the loop's only way out apart from
                                    ' an exception.
                                    Rs_AuxFat.MoveNext()
                                End While
                                Rs_AuxFat.Close()
                                Rs_AuxFat = Nothing
                            End If
                            ' The batch trailer counts itself before its total is written.
                            qtdTipoRegistroTodos = qtdTipoRegistroTodos + 1
                            Arquivo.Write(If(BancoCorrespondente_NrBanco <> "", BancoCorrespondente_NrBanco, "091"))
                            Arquivo.Write("0001")
                            Arquivo.Write("5")
                            Arquivo.Write(Space(9))
                            ' Total records in the batch, as six digits: two slips with only P and
                            ' Q give 1 + 4 + 1, written as "000006".
                            Arquivo.Write(qtdTipoRegistroTodos.ToString().PadLeft(6, "0"c))
                            ' ValTotal is an Object, so QUANTIDADE and VALOR are resolved by late
                            ' binding at run time.
                            Dim ValTotal As Object = BuscarQuantidadeSomaTitulos()

                            ' Quantity and total are filled only when there is no correspondent
                            ' bank; the total's text has its commas removed and is left-padded to
                            ' 17. With a correspondent bank, both fields are zeros.
                            If BancoCorrespondente_NrBanco = "" Then
                                Arquivo.Write($"{Microsoft.VisualBasic.Format(ValTotal.QUANTIDADE, "000000")}")
                                Arquivo.Write($"{ValTotal.VALOR.ToString.Replace(",", "")}".PadLeft(17, "0"c))
                            Else
                                Arquivo.Write("000000")
                                Arquivo.Write("".PadLeft(17, "0"c))
                            End If
                            ' The remaining count and value pairs and the filler are fixed zeros
                            ' and spaces.
                            Arquivo.Write("000000")
                            Arquivo.Write("".PadLeft(17, "0"c))
                            Arquivo.Write("000000")
                            Arquivo.Write("".PadLeft(17, "0"c))
                            Arquivo.Write("000000")
                            Arquivo.Write("".PadLeft(17, "0"c))
                            Arquivo.Write(Space(8))
                            Arquivo.Write(Space(116))
                            Arquivo.Write(Chr(13) & Chr(10))

                            If Not IsDBNull(.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                Arquivo.Write(Funcoes.retornarValorConsulta(Of String)(
                                            $"SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {.Fields("CD_BANCO_CORRESPONDENTE").Value}", Nothing, False))
                            Else
                                Arquivo.Write("091")
                            End If
                            ' File trailer: lot 9999 and type 9, followed by the fixed value
                            ' 000001.
                            Arquivo.Write("9999")
                            Arquivo.Write("9")
                            Arquivo.Write(Space(9))
                            Arquivo.Write("000001")
                            ' Adds the file header and this trailer to the batch total, so the 8
                            ' from the two-slip example with P, Q and R becomes "000010".
                            qtdTipoRegistroTodos = qtdTipoRegistroTodos + 2
                            Arquivo.Write(Microsoft.VisualBasic.Format(qtdTipoRegistroTodos, "000000"))
                            Arquivo.Write(If(BancoCorrespondente_NrBanco = "", "000001", "000000"))
                            Arquivo.Write(Space(204))
                            Arquivo.Write(Chr(13) & Chr(10))

                            ' Closing flushes the writer. The reference stays set, and the check
                            ' after the With block relies on that.
                            Arquivo.Close()

                        End If

                        .Close()
                    End With
                    RsConvenio = Nothing

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' True only when the agreement row existed and the file was closed normally.
                    ' The stored NR_REMESSA is then raised by one, matching the number the headers
                    ' already printed.
                    If Arquivo IsNot Nothing Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS " &
                            "SET NR_REMESSA = NR_REMESSA + 1 " &
                            "WHERE CD_CONVENIO = " & Cd_Convenio)
                        ' Runs after the counter update and before the success message; if it
                        ' raises, the Catch reports the error, but the NR_REMESSA update has
                        ' already been executed.
                        Atualiza_Titulos_Gerados()
                        MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' Closing here flushes whatever was written. The partial file stays on disk,
                    ' and NR_REMESSA is not raised if the failure came before the update.
                    If Arquivo IsNot Nothing Then
                        Arquivo.Close()
                    End If
                    ' The error text carries the method name, so Trata_Erros can report where the
                    ' failure happened.
                    Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

End Class
