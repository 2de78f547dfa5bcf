' Builds a fixed-width bank remittance file of boletos for one agreement (convênio). It asks the
' user where to save the file, then reads the agreement row and the titles staged for the current
' user. It writes, in this order, a file header, a batch header, a P and a Q segment for each
' title (plus an R segment when fine or interest applies), a batch trailer and a file trailer. The
' counters linha_Lote and Sequencial_Registro are shared by every record written, and the trailers
' read linha_Lote. NR_REMESSA + 1 goes into both headers, and only after the file is closed is
' NR_REMESSA incremented in the database and Atualiza_Titulos_Gerados called.
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Geração do Arquivo Remessa Unicred Brasil"

    ''' <summary>
    ''' Returns nothing. Its effects are the .REM file on disk, the agreement's NR_REMESSA being
    ''' raised by one, and whatever Atualiza_Titulos_Gerados does afterwards. Every per-title value
    ''' is read from the current rsTitulos row inside the loop, with agreement defaults taken from
    ''' rsConvenio, so both recordsets stay open until the trailers are written.
    ''' </summary>
    Private Sub GerarArquivoUnicredBrasil()
        Dim rsConvenio As New ADODB.Recordset
        Dim sSQL As String
        Dim rsTitulos As New ADODB.Recordset
        Dim rsInstrucoes As New ADODB.Recordset
        ' Stays Nothing until the writer is opened after the agreement is found. The Catch block
        ' checks this before closing it.
        Dim SrArquivo As System.IO.StreamWriter
        Dim objArquivo As New SaveFileDialog
        Dim nR_Linha As Integer = 1
        ' These per-title holders are declared once and overwritten on each pass of the loop. The
        ' address parts are reset explicitly on each pass, and the CEP, city and UF are reassigned
        ' on each pass.
        Dim vl_Juros_Boleto As String = ""
        Dim dt_Vencimento_sDesconto As String
        Dim vl_Multa_Boleto As String = ""
        Dim DIAS_PROTESTO As String = ""
        Dim DS_Endereco_Sacado As String = ""
        Dim DS_Bairro_Sacado As String = ""
        Dim NR_CEP_Sacado As String = ""
        Dim DS_Cidade_Sacado As String = ""
        Dim DS_UF_Sacado As String = ""
        ' This conversion runs before the Try block, so a convênio text that is not numeric raises
        ' from CLng straight to the caller, before any dialog is shown.
        Dim CodigoConvenio As Long = CLng(txt_Convenio.Text)
        Dim NR_CodigoMoeda As String = ""
        Dim cd_Banco_Correspondente As String
        Dim PR_JUROS As String = ""
        ' NECESSÁRIO PARA IDENTIFICAR QUANDO GERAR OS VALORES DE MULTA DENTRO OU FORA DO BOLETO
        Dim Mostrar_Valor_Multa As Boolean = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_MOSTRAR_VALOR_MULTA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", txt_Convenio.Text), False, False)
        Dim Codigo_Remessa As Integer = 0
        ' Counts the records of the batch: one for the batch header, one for each P, Q and R
        ' segment, and one for the batch trailer. Two more are added for the file header and file
        ' trailer before the final count is written.
        Dim linha_Lote As Integer = 0
        ' Numbers the detail segments within the batch. It is incremented before each P, Q and R,
        ' so with two titles that both have R the segments are numbered 00001 to 00006.
        Dim Sequencial_Registro As Integer = 0

        'Inicializando as variáveis necessárias para conexão.
        'Necessário para integração com o boleto de módulo DLL.
        Dim Conexao As New jalneMex.Conexao
        ' The connection object is filled with the main form's session data, database connections
        ' and UI handles. It is then passed to the Boleto object below, which is used here only to
        ' compute nosso número check digits.
        Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        Conexao.Ds_UF = frm_Principal.st_UF.Text
        Conexao.st_Status_Principal = frm_Principal.st_Status
        Conexao.Tag_Exportacao = ""
        Conexao.frm_Pai_Principal = frm_Principal
        Conexao.CnBanco_Principal = ConexaoBd.CnBanco
        Conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        Conexao.X_Database_Log_Principal = Variaveis.X_Database_Log
        Conexao.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        Conexao.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        Conexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Conexao.img_Menus_Principal = frm_Principal.img_Menus
        Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
        Conexao.Loading_Principal = frm_Principal.Loading
        Conexao.User_DB_Principal = ConexaoBd.User_DB
        Conexao.Senha_DB_Principal = ConexaoBd.Senha_DB
        Conexao.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Conexao.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        Conexao.frm_Chamou_Principal = Variaveis.frm_Chamou

        Dim Objeto_Boleto As New jalneMex.Boleto(Conexao)

        ' Makes sure the default Remessas folder under the application directory exists. It is the
        ' dialog's starting folder whenever the agreement has no DS_CAMINHO_REMESSA.
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If
        objArquivo.Title = "Arquivo Texto"
        ' The suggested file name depends on the convênio text. The filter restricts the dialog to
        ' .REM files.
        objArquivo.FileName = GerarNomeArquivoUnicred(txt_Convenio.Text)
        objArquivo.Filter = "Texto (*.REM) |*.REM"

        ' Reads the agreement's own remittance folder. When it is non-blank, the folder is created
        ' if missing and used as the dialog's start folder; otherwise the application's Remessas
        ' folder is used.
        Dim caminho_Remessa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.Cd_Convenio, "", "")
        If Trim(caminho_Remessa) <> "" Then
            If Not System.IO.Directory.Exists(caminho_Remessa) Then
                System.IO.Directory.CreateDirectory(caminho_Remessa)
            End If
            objArquivo.InitialDirectory = caminho_Remessa
        Else
            objArquivo.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog or confirming an empty name ends the method without opening the
        ' database, writing a file or touching NR_REMESSA.
        If objArquivo.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If Trim(objArquivo.FileName) <> "" Then
                ' Everything from the agreement query through the counter update runs inside this
                ' Try. Any failure goes to the Catch, which closes what is open and reports
                ' through Trata_Erros without rethrowing.
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()
                    rsConvenio.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, so RecordCount holds
                    ' the real row count that the checks below rely on.
                    rsConvenio.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sSQL = String.Format("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = {0}", txt_Convenio.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConvenio, sSQL)
                    ' Without an agreement row, the method stops here. The output file has not
                    ' been created yet, because the writer is opened only after this check.
                    If rsConvenio.RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        rsConvenio.Close()
                        Exit Sub
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()
                        ' Removes every run of non-digit characters. It is used only on the
                        ' payer's CEP, so "12.345-678" becomes "12345678".
                        Dim rg As New System.Text.RegularExpressions.Regex("[^0-9]+")
                        ' One timestamp is taken and reused for the file header date and time and
                        ' for the batch header date, so all three agree.
                        Dim DataHoraServidor = Busca_DataHora_Servidor(4)
                        Dim strCNPJ As String

                        ' Only the digits of the branch's CPF/CNPJ are kept. A 14-digit result is
                        ' written as registration type 2, anything else as type 1. The same
                        ' variable is later reused for the guarantor, after the headers no longer
                        ' need it.
                        strCNPJ = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(rsConvenio.Fields("NR_CPFCNPJ_FILIAL").Value.ToString())

                        ' False overwrites any existing file with the chosen name. With ASCII
                        ' encoding, characters outside ASCII are written as '?', which is why
                        ' client, guarantor and city names go through RemoveAcentos before being
                        ' written.
                        SrArquivo = New System.IO.StreamWriter(objArquivo.FileName, False, System.Text.Encoding.ASCII)

                        ' NR_CodigoMoeda holds the correspondent bank's number when the agreement
                        ' has CD_BANCO_CORRESPONDENTE, and is empty otherwise. An empty value
                        ' makes the records use the fixed code "136" and makes the header take its
                        ' three digits from CD_OPERACAO instead of DS_PARAM_MOVIMENTO.
                        If Not IsDBNull(rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                            NR_CodigoMoeda = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {0}", rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value), Nothing, False)
                        Else
                            NR_CodigoMoeda = ""
                        End If
                        ' The checking account's interest rate is kept as a string. It is used
                        ' only as a switch: zero selects interest code "5" in segment P, and
                        ' together with the fine it decides whether segment R is written.
                        PR_JUROS = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT PR_JUROS_BOLETO FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {0}", rsConvenio.Fields("CD_CONTA_CORRENTE").Value), Nothing, False)

                        ' The agreement's layout version picks one of three shapes for the account
                        ' fields: "000", "085", or anything else. The version written into the
                        ' header itself is always the literal "085".
                        Dim versao_layout As String = rsConvenio.Fields("NR_VERSAO_LAYOUT").Value.ToString

                        SrArquivo.Write("136") 'Codigo do Comunicado
                        SrArquivo.Write("000") 'Codigo de Remessa
                        SrArquivo.Write("00") 'Codigo de Servico
                        SrArquivo.Write(Space(9)) 'Uso do Unicred Brasil
                        If Len(strCNPJ) = 14 Then 'CNPJ
                            SrArquivo.Write("2")
                        Else
                            SrArquivo.Write("1")
                        End If
                        SrArquivo.Write(strCNPJ.PadLeft(14, "0"))
                        Dim NR_CONVENIO As String = rsConvenio.Fields("NR_CONVENIO").Value.ToString
                        SrArquivo.Write(Space(20))
                        SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
                        SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                        ' All three branches give 14 characters when the values fit. For example,
                        ' account "12345" with DV "6" in the last branch gives "000000012345" &
                        ' "6" & "0". PadLeft never truncates, so a longer value widens the record
                        ' and shifts every later field.
                        If String.Equals(versao_layout, "000") Then 'Identifica se é layout antigo
                            SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(14, "0"))
                        Else
                            If String.Equals(versao_layout, "085") Then 'Identifica se é layout novo
                                SrArquivo.Write(rsConvenio.Fields("NR_CONVENIO").Value.ToString.PadLeft(14, "0"))
                            Else
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0"))
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE_DV").Value.ToString.PadLeft(1, "0"))
                                SrArquivo.Write("0")
                            End If
                        End If

                        Dim DS_Filial As String = rsConvenio.Fields("DS_FILIAL").Value.ToString
                        ' The branch name is cut to 29 characters and padded, then a space is
                        ' added, for a fixed 30-character field. "ABC" becomes "ABC" followed by
                        ' 27 spaces.
                        SrArquivo.Write(DS_Filial.Substring(0, Math.Min(29, DS_Filial.Length)).PadRight(29, " ") & " ") 'Nome da Empresa/ Filial + Diferencial
                        Dim Nome_Banco As String = "UNICRED DO BRASIL"
                        ' The bank name literal goes through the same cut-and-pad so that the
                        ' field is exactly 30 characters.
                        SrArquivo.Write(Nome_Banco.Substring(0, Math.Min(30, Nome_Banco.Length)).PadRight(30, " ")) 'Nome Banco


                        SrArquivo.Write(Space(10)) 'Uso do Unicred Brasil
                        SrArquivo.Write("1")  'Codigo da Remessa
                        SrArquivo.Write(DataHoraServidor.ToString("ddMMyyyy")) 'Data de Geracao da Remessa
                        SrArquivo.Write(DataHoraServidor.ToString("HHmmss")) 'Hora de Geracao da Remessa
                        ' This is the next sequence number, not the stored one. With NR_REMESSA =
                        ' 41 the header carries "000042", and the same 42 is written with 8 digits
                        ' in the batch header. The stored value is raised by one only after the
                        ' file is complete.
                        SrArquivo.Write((rsConvenio.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(6, "0")) 'Numero Sequencial do Arquivo

                        SrArquivo.Write("085") 'Numero da Versao do Layout
                        SrArquivo.Write(String.Empty.PadLeft(5, "0")) 'Densidade de Gravacao do Arquivo
                        ' With no correspondent bank, CD_OPERACAO is formatted to three digits (7
                        ' gives "007"). Otherwise the first three characters of DS_PARAM_MOVIMENTO
                        ' are used. Mid does not pad, so a shorter parameter writes fewer than
                        ' three characters.
                        If NR_CodigoMoeda = "" Then
                            If Not IsDBNull(rsConvenio.Fields("CD_OPERACAO").Value) Then
                                SrArquivo.Write(Microsoft.VisualBasic.Format(rsConvenio.Fields("CD_OPERACAO").Value, "000"))
                            Else
                                SrArquivo.Write("000")
                            End If
                        Else
                            If Not IsDBNull(rsConvenio.Fields("DS_PARAM_MOVIMENTO").Value) AndAlso Not String.IsNullOrEmpty(rsConvenio.Fields("DS_PARAM_MOVIMENTO").Value) Then
                                SrArquivo.Write(Mid(rsConvenio.Fields("DS_PARAM_MOVIMENTO").Value, 1, 3)) 'Reservado ao Banco - Densidade da Gravacao do Arquivo
                            Else
                                SrArquivo.Write("000") 'Reservado ao Banco - Densidade da Gravacao do Arquivo
                            End If
                        End If

                        SrArquivo.Write(Space(18)) 'Reservado ao Banco  - Unidade de Densidade
                        SrArquivo.Write(Space(20)) 'Uso Reservado da Empresa
                        ' The 28 blanks end the file header, and vbNewLine terminates the record.
                        ' Every record below ends the same way.
                        SrArquivo.Write(Space(28) & vbNewLine)


                        ' Batch header: the bank code is the correspondent's number when one was
                        ' resolved, otherwise the fixed code, matching the choice used in the
                        ' detail segments and the batch trailer.
                        SrArquivo.Write(If(NR_CodigoMoeda <> "", NR_CodigoMoeda, "136")) 'Codigo do Banco
                        SrArquivo.Write("0001") 'Codigo do Lote
                        SrArquivo.Write("1") 'Tipo de Registro
                        SrArquivo.Write("R") 'Tipo de Operacao
                        SrArquivo.Write("01") 'Tipo de Servico
                        SrArquivo.Write(Space(2)) 'Uso Exclusivo Banco
                        SrArquivo.Write("044") 'Numero da versao do Layout do Lote
                        SrArquivo.Write(Space(1)) 'Branco

                        ' Counts the batch header as the first record of the batch.
                        linha_Lote += 1
                        Codigo_Remessa += 1

                        If Len(strCNPJ) = 14 Then 'CNPJ
                            SrArquivo.Write("2")
                        Else
                            SrArquivo.Write("1")
                        End If
                        ' In the batch header the same CPF/CNPJ digits are padded to 15 characters
                        ' instead of the 14 used in the file header.
                        SrArquivo.Write(strCNPJ.PadLeft(15, "0")) 'CPF / CNPJ
                        SrArquivo.Write(Space(20))
                        SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0"))
                        ' The account block repeats the three-way split, with a different width
                        ' for "085". There the account takes 13 digits plus its DV; any other
                        ' non-"000" version gets 12 digits, the DV and a trailing "0".
                        If String.Equals(versao_layout, "000") Then 'Identifica se é layout antigo
                            SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                            SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(14, "0")) 'Numero da conta Corrente
                        Else
                            If String.Equals(versao_layout, "085") Then 'Identifica se é layout novo
                                SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(13, "0")) 'Numero da conta Corrente
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE_DV").Value.ToString.PadLeft(1, "0")) 'Numero do Digio da Conta Corrente
                            Else
                                SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0")) 'Numero da conta Corrente
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE_DV").Value.ToString.PadLeft(1, "0")) 'Numero do Digio da Conta Corrente
                                SrArquivo.Write("0")
                            End If
                        End If

                        SrArquivo.Write(DS_Filial.Substring(0, Math.Min(29, DS_Filial.Length)).PadRight(29, " ") & " ") 'Nome da Empresa/ Filial + Diferencial
                        SrArquivo.Write(Space(40))
                        SrArquivo.Write(Space(40))
                        ' After two 40-character blank fields come the 8-digit next sequence
                        ' number, the generation date and 8 zeros.
                        SrArquivo.Write((rsConvenio.Fields("NR_REMESSA").Value + 1).ToString.PadLeft(8, "0"))
                        SrArquivo.Write(DataHoraServidor.ToString("ddMMyyyy"))
                        SrArquivo.Write(String.Empty.PadLeft(8, "0"))
                        SrArquivo.Write("00") 'Comunicar problemas ao banco
                        SrArquivo.Write(Space(31) & vbNewLine) 'Reservado ao Banco

                        rsTitulos.ActiveConnection = ConexaoBd.CnBanco
                        rsTitulos.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' Only the titles staged for the logged-in user code are exported. When
                        ' none are staged, the headers, trailers and counter update still happen
                        ' and the file holds no P, Q or R segments.
                        sSQL = (String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario))
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTitulos, sSQL)
                        Dim codigoEntidade As String = ""
                        If rsTitulos.RecordCount > 0 Then
                            ' Both start as the string "0". They are assigned on every pass before
                            ' the nosso número is written, so no value carries over between
                            ' titles.
                            Dim CN_SEQ As String = 0
                            Dim NR_CARTEIRA As String = 0
                            While Not rsTitulos.EOF
                                ' For the fine, interest, protest days and discount days, a
                                ' title's own entity value wins when it is greater than zero;
                                ' otherwise the agreement's default is used. A zero entity value
                                ' therefore means "use the agreement default", not "none".
                                If rsTitulos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 Then
                                    vl_Multa_Boleto = rsTitulos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                Else
                                    vl_Multa_Boleto = rsConvenio.Fields("PR_MULTA_BOLETO").Value
                                End If
                                ' "Standard" formatting turns 2 into "2.00" (or "2,00" under a
                                ' comma culture). CDbl later parses this text back when deciding
                                ' whether to write segment R.
                                vl_Multa_Boleto = Format(CDbl(vl_Multa_Boleto), "Standard")

                                If rsTitulos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value > 0 Then
                                    vl_Juros_Boleto = rsTitulos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    vl_Juros_Boleto = rsConvenio.Fields("PR_JUROS_BOLETO").Value
                                End If

                                If rsTitulos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value > 0 Then
                                    DIAS_PROTESTO = rsTitulos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    DIAS_PROTESTO = rsConvenio.Fields("NR_DIAS_PROTESTO").Value
                                End If

                                If rsTitulos.Fields("NR_DIAS_DESCONTO_BOLETO").Value > 0 Then
                                    ' Holds a number of days, read again with CInt when the
                                    ' discount date is computed in segment P.
                                    dt_Vencimento_sDesconto = rsTitulos.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                Else
                                    dt_Vencimento_sDesconto = rsConvenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                End If

                                ' The status bar shows the document number padded to 8 digits, and
                                ' DoEvents lets it repaint while the loop runs.
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rsTitulos.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                Application.DoEvents()

                                ' Segment P starts here, carrying bank code, batch "0001", record
                                ' type 3 and the next segment number.
                                SrArquivo.Write(If(NR_CodigoMoeda <> "", NR_CodigoMoeda, "136")) 'Codigo do Banco
                                SrArquivo.Write("0001") 'Codigo do Lote
                                SrArquivo.Write("3") 'Tipo de Registro
                                Sequencial_Registro += 1
                                SrArquivo.Write(Sequencial_Registro.ToString.PadLeft(5, "0")) 'Numero Sequecnial de Registro no lote
                                SrArquivo.Write("P") 'Codigo do Segmento
                                SrArquivo.Write(Space(1)) 'Branco
                                ' The movement code comes from the title's write-off and
                                ' due-date-change flags. The same call is repeated for segments Q
                                ' and R, so all segments of one title carry the same code.
                                SrArquivo.Write(ObterComandoBaixa(rsTitulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rsTitulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value)) 'Codigo da Baixa
                                SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA").Value.ToString.PadLeft(5, "0")) 'Agencia Mantenedora da Conta
                                SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE").Value.ToString.PadLeft(12, "0")) 'Codigo do Cliente
                                SrArquivo.Write(rsConvenio.Fields("NR_CONTACORRENTE_DV").Value) 'DV da Conta Corrente
                                SrArquivo.Write("0")
                                'Gerar Nosso Numero

                                If rsConvenio.Fields("X_GERANOSSONUMERO").Value = False Then
                                    ' When the agreement does not generate the nosso número, both
                                    ' parts are "0". The field then becomes 11 zeros.
                                    CN_SEQ = 0
                                    NR_CARTEIRA = 0
                                Else
                                    CN_SEQ = rsTitulos.Fields("NR_NOSSO_NUMERO").Value
                                    If NR_CodigoMoeda <> "" Then
                                        ' With a correspondent bank, the check digit is computed
                                        ' over the 2-digit wallet followed by the 11-digit number.
                                        ' Without one, it is computed over the number alone. Each
                                        ' case passes its own fixed arguments to CN_DV.
                                        NR_CARTEIRA = Objeto_Boleto.CN_DV(Format(CDbl(rsConvenio.Fields("NR_CARTEIRA").Value), "00") & Format(CDbl(CN_SEQ), "00000000000"), "237", False, 7)
                                    Else
                                        NR_CARTEIRA = Objeto_Boleto.CN_DV(CN_SEQ, "136", False, 9)
                                    End If
                                End If

                                ' Both operands are strings, so + concatates the number and its
                                ' check digit. Nosso número "1234" with digit "5" becomes "12345",
                                ' written as "00000012345".
                                SrArquivo.Write((CN_SEQ + NR_CARTEIRA).PadLeft(11, "0")) 'Nosso Numero
                                SrArquivo.Write(Space(8))  'Uso exclusivo Banco
                                Dim NR_CARTEIRA1 As String = rsConvenio.Fields("NR_CARTEIRA").Value.ToString
                                ' Only the first two characters of the wallet are used,
                                ' left-padded, so "9" is written as "09".
                                SrArquivo.Write(NR_CARTEIRA1.Substring(0, Math.Min(2, NR_CARTEIRA1.Length)).PadLeft(2, "0")) 'Código da Carteira
                                SrArquivo.Write("0") 'CNAB
                                SrArquivo.Write("0") 'First
                                SrArquivo.Write("0") 'Tipo de Documento
                                SrArquivo.Write("0") 'Tipo de Emissão do Boleto
                                SrArquivo.Write("     ")
                                ' The document number (8 digits) and installment (2 digits) form
                                ' one 10-character field. Document 123, installment 1 gives
                                ' "0000012301".
                                SrArquivo.Write(rsTitulos.Fields("NR_DOCUMENTO").Value.ToString.PadLeft(8, "0") & rsTitulos.Fields("NR_PARCELA").Value.ToString.PadLeft(2, "0"))
                                SrArquivo.Write(CDate(rsTitulos.Fields("DT_VENCIMENTO").Value).ToString("ddMMyyyy"))
                                ' The balance is converted to cents and truncated by Int. A
                                ' balance of 150.755 gives 15075.5, then 15075, written as
                                ' "000000000015075".
                                SrArquivo.Write(Int(rsTitulos.Fields("VL_SALDO").Value * 100).ToString.PadLeft(15, "0"))
                                SrArquivo.Write("00000")
                                SrArquivo.Write(rsConvenio.Fields("NR_AGENCIA_DV").Value)
                                ' For layouts "000" and "085" this writes "N" twice before
                                ' DS_ACEITE. For any other layout it writes two spaces before
                                ' DS_ACEITE.
                                If String.Equals(versao_layout, "000") Or String.Equals(versao_layout, "085") Then
                                    SrArquivo.Write("N") 'Especie do Doc
                                    SrArquivo.Write("N") 'Aceite
                                Else
                                    SrArquivo.Write(Space(2)) 'Especie do Doc
                                End If
                                SrArquivo.Write(rsConvenio.Fields("DS_ACEITE").Value)
                                SrArquivo.Write(CDate(rsTitulos.Fields("DT_EMISSAO").Value).ToString("ddMMyyyy"))

                                ' The interest code is "5" when the daily interest on the balance
                                ' is zero or the account rate is zero. Otherwise it is "4" when
                                ' the agreement does not show the fine value, and "1" when it does
                                ' and the daily interest is positive.
                                If RetornarValorJurosDiario(rsTitulos.Fields("VL_SALDO").Value, vl_Juros_Boleto) = 0 OrElse PR_JUROS = 0 Then
                                    SrArquivo.Write("5") 'Codigo do Juros de Mora
                                Else
                                    If Mostrar_Valor_Multa = False Then
                                        SrArquivo.Write("4") 'Codigo do Juros de Mora
                                    Else
                                        If RetornarValorJurosDiario(rsTitulos.Fields("VL_SALDO").Value, vl_Juros_Boleto) > 0 And Mostrar_Valor_Multa = True Then
                                            SrArquivo.Write("1") 'Codigo do Juros de Mora
                                        End If
                                    End If
                                End If
                                ' Eight blanks precede the 15-character interest value.
                                SrArquivo.Write(String.Empty.PadLeft(8, " "))
                                ' Without value display, the rate itself is written. Under a comma
                                ' culture, 1 becomes "1,00", then "100", padded to 15. With value
                                ' display, balance × rate / 100 is written, so a balance of 200 at
                                ' 1 gives "2,00", then "200". Only commas are removed, so the
                                ' field reads as cents only when the decimal separator is a comma.
                                If Mostrar_Valor_Multa = False Then
                                    SrArquivo.Write(String.Format("{0:#.00}", CDbl(vl_Juros_Boleto)).Replace(",", "").PadLeft(15, "0"))
                                Else
                                    If Mostrar_Valor_Multa = True Then
                                        If vl_Juros_Boleto > 0 OrElse PR_JUROS > 0 Then
                                            SrArquivo.Write(String.Format("{0:#.00}", (rsTitulos.Fields("VL_SALDO").Value * CDbl(vl_Juros_Boleto)) / 100).Replace(",", "").PadLeft(15, "0"))
                                        Else
                                            SrArquivo.Write("".PadLeft(15, "0"))
                                        End If
                                    End If
                                End If


                                ' *********************************
                                ' ** SEGMENTO P REGISTRO DE DESCONTO
                                ' *********************************
                                Dim vlrDesconto As Decimal = ObterValorDescontoUnicred(CDec(rsTitulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value),
                                                                                       CDec(rsTitulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value),
                                                                                       CDec(rsTitulos.Fields("VL_PARCELA").Value))

                                ' The discount code is "1" only for a positive discount. The date
                                ' uses the discount days chosen above for this title.
                                SrArquivo.Write(If(vlrDesconto > 0, "1", "0"))
                                ' The discount date is derived from the due date, the discount
                                ' days chosen above and the discount amount.
                                SrArquivo.Write(ObterDataDesconto(CDate(rsTitulos.Fields("DT_VENCIMENTO").Value), CInt(dt_Vencimento_sDesconto), vlrDesconto))
                                ' The amount is written as the Decimal prints with its comma
                                ' removed. The field reads as cents only when the value carries
                                ' two decimal places: 12.50 gives "1250", while 12 gives "12".
                                SrArquivo.Write(vlrDesconto.ToString.Replace(",", "").PadLeft(15, "0"))

                                ' Fifteen blanks, then fifteen zeros, are written before the
                                ' company's own title identifier.
                                SrArquivo.Write("".PadLeft(15, " "))
                                SrArquivo.Write("".PadLeft(15, "0"))

                                ' The company's identifier is "CR", then the posting code and
                                ' installment at 6 digits each, then 11 blanks. Posting 987,
                                ' installment 2 gives "CR000987000002" followed by 11 spaces.
                                SrArquivo.Write(String.Format("CR{0}{1}{2}", _
                                                rsTitulos.Fields("CD_LANCAMENTO").Value.ToString.PadLeft(6, "0"), _
                                                rsTitulos.Fields("NR_PARCELA").Value.ToString.PadLeft(6, "0"), _
                                                Space(11)))

                                ' Protest code "1" is written only when DS_PROTESTAR is exactly
                                ' "S"; any other value, including lowercase, gives "3". The days
                                ' field is formatted "00", so 5 becomes "05", while 100 or more
                                ' would write three digits.
                                If rsConvenio.Fields("DS_PROTESTAR").Value = "S" Then
                                    SrArquivo.Write("1")
                                Else
                                    SrArquivo.Write("3")
                                End If

                                SrArquivo.Write(Format(CDbl(DIAS_PROTESTO), "00"))
                                SrArquivo.Write("0")

                                SrArquivo.Write(Space(3)) 'Mointo Moeda Variável

                                ' The final fields of segment P are "09", ten zeros and a blank.
                                SrArquivo.Write("09")
                                SrArquivo.Write("".PadLeft(10, "0"))

                                SrArquivo.Write(Space(1) & vbNewLine)

                                ' Segment P is counted in linha_Lote before segment Q is written.
                                nR_Linha += 1
                                linha_Lote += 1
                                Codigo_Remessa += 1
                                ' The bank code for Q is resolved with the same query and fallback
                                ' as NR_CodigoMoeda, so segments P and Q of a title carry the same
                                ' code.
                                If Not IsDBNull(rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                    cd_Banco_Correspondente = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {0}", rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value), Nothing, False)
                                Else
                                    cd_Banco_Correspondente = "136"
                                End If

                                SrArquivo.Write(cd_Banco_Correspondente) 'Codigo do Banco
                                SrArquivo.Write("0001") 'Numero Lote
                                SrArquivo.Write("3") 'Tipo de Registro
                                Sequencial_Registro += 1
                                SrArquivo.Write(Sequencial_Registro.ToString.PadLeft(5, "0")) 'Numero Sequecnial de Registro no lote
                                SrArquivo.Write("Q") 'Codigo do Segmento
                                SrArquivo.Write(Space(1)) 'Branco
                                SrArquivo.Write(ObterComandoBaixa(rsTitulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rsTitulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value)) ' COMANDO BAIXA

                                ' Only the digits of the client's CPF/CNPJ are kept. Fourteen
                                ' digits means CNPJ (type 2), anything else CPF (type 1), and the
                                ' number is padded to 15.
                                codigoEntidade = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(rsTitulos.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString())

                                ' TIPO INSCRIÇÃO DO CLIENTE
                                If Len(codigoEntidade) = 14 Then
                                    SrArquivo.Write("2") ' CNPJ
                                Else
                                    SrArquivo.Write("1") ' CPF
                                End If

                                SrArquivo.Write(codigoEntidade.PadLeft(15, "0")) ' NÚMERO DE INSCRIÇÃO DO CLIENTE

                                ' Accents are removed before writing because of the ASCII writer.
                                ' The name is then cut or padded to exactly 40 characters.
                                Dim strNome As String = rsTitulos.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()
                                SrArquivo.Write(strNome.Substring(0, Math.Min(40, strNome.Length)).PadRight(40, " ")) 'Nome do Cliente

                                ' Reset on every title so an address from the previous title
                                ' cannot leak into one whose fields are all null.
                                DS_Endereco_Sacado = ""
                                DS_Bairro_Sacado = ""
                                'Dados do Endereco do Sacado-Cliente
                                If Not IsDBNull(rsTitulos.Fields("DS_ENDERECO_COBRANCA").Value) Then

                                    ' When a billing street exists, the whole address comes from
                                    ' the billing fields, with the non-null parts joined by
                                    ' spaces. "RUA A", "10", null, null, "CENTRO" gives "RUA A 10
                                    ' CENTRO". The neighborhood appears both at the end of the
                                    ' address and in its own field.
                                    If Not IsDBNull(rsTitulos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        DS_Endereco_Sacado = rsTitulos.Fields("DS_ENDERECO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("NR_NUMERO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_LETRA_COBRANCA").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_LETRA_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_COMPLEMENTO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_BAIRRO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        DS_Bairro_Sacado = rsTitulos.Fields("DS_BAIRRO_COBRANCA").Value
                                    End If
                                Else
                                    ' Without a billing street, the registration address fields
                                    ' are joined the same way.
                                    If Not IsDBNull(rsTitulos.Fields("DS_ENDERECO").Value) Then
                                        DS_Endereco_Sacado = rsTitulos.Fields("DS_ENDERECO").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("NR_NUMERO").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("NR_NUMERO").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_LETRA").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_LETRA").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_COMPLEMENTO").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_COMPLEMENTO").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_BAIRRO").Value) Then
                                        DS_Endereco_Sacado &= " " & rsTitulos.Fields("DS_BAIRRO").Value
                                    End If
                                    If Not IsDBNull(rsTitulos.Fields("DS_BAIRRO").Value) Then
                                        DS_Bairro_Sacado = rsTitulos.Fields("DS_BAIRRO").Value
                                    End If
                                End If


                                ' The address is fitted to 40 characters and the neighborhood to
                                ' 15, cutting longer values and padding shorter ones.
                                SrArquivo.Write(DS_Endereco_Sacado.Substring(0, Math.Min(40, DS_Endereco_Sacado.Length)).PadRight(40, " "))
                                SrArquivo.Write(DS_Bairro_Sacado.Substring(0, Math.Min(15, DS_Bairro_Sacado.Length)).PadRight(15, " "))

                                ' The billing city, CEP and UF are used only when both the billing
                                ' city and the billing CEP are non-null. Otherwise all three come
                                ' from the registration address. The CEP keeps digits only and is
                                ' left-padded to 8.
                                If Not IsDBNull(rsTitulos.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(rsTitulos.Fields("NR_CEP_COBRANCA").Value) Then
                                    NR_CEP_Sacado = rg.Replace(rsTitulos.Fields("NR_CEP_COBRANCA").Value.ToString.Trim, "")
                                    DS_Cidade_Sacado = rsTitulos.Fields("DS_CIDADE_COBRANCA").Value.ToString().Trim.RemoveAcentos()
                                    DS_UF_Sacado = rsTitulos.Fields("DS_UF_COBRANCA").Value.ToString()
                                Else
                                    NR_CEP_Sacado = rg.Replace(rsTitulos.Fields("NR_CEP").Value.ToString.Trim, "")
                                    DS_Cidade_Sacado = rsTitulos.Fields("DS_CIDADE").Value.ToString().Trim.RemoveAcentos()
                                    DS_UF_Sacado = rsTitulos.Fields("DS_UF").Value.ToString()
                                End If

                                SrArquivo.Write(NR_CEP_Sacado.PadLeft(8, "0"))
                                SrArquivo.Write(DS_Cidade_Sacado.Substring(0, Math.Min(15, DS_Cidade_Sacado.Length)).PadRight(15, " "))
                                ' The UF is padded to 2 but not cut, so a longer value would widen
                                ' the record.
                                SrArquivo.Write(DS_UF_Sacado.PadRight(2, " "))


                                ' A numeric guarantor code writes the guarantor's type, 15-digit
                                ' registration and 40-character name. Otherwise type "0", 15 zeros
                                ' and 40 blanks fill the same 56 positions.
                                If IsNumeric(rsTitulos.Fields("CD_AVALISTA").Value) Then
                                    strCNPJ = Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverFormatacaoCnpjCpf(rsTitulos.Fields("NR_CPFCNPJ_AVALISTA").Value.ToString())
                                    If Len(strCNPJ) = 14 Then
                                        SrArquivo.Write("2")
                                    Else
                                        SrArquivo.Write("1")
                                    End If
                                    SrArquivo.Write(strCNPJ.PadLeft(15, "0"))
                                    Dim DS_Aval As String = rsTitulos.Fields("DS_AVALISTA").Value.ToString().RemoveAcentos()
                                    SrArquivo.Write(DS_Aval.Substring(0, Math.Min(40, DS_Aval.Length)).PadRight(40, " "))
                                Else
                                    SrArquivo.Write("0")
                                    SrArquivo.Write("000000000000000")
                                    SrArquivo.Write(Space(40))
                                End If

                                ' Three blanks, twenty blanks and eight blanks close segment Q
                                ' before the line break.
                                SrArquivo.Write(Space(3)) ' COD MOEDA
                                SrArquivo.Write(Space(20)) ' BRAN Empresa
                                SrArquivo.Write(Space(8)) ' BRAN

                                SrArquivo.Write(vbNewLine)
                                ' Segment Q is counted before the optional segment R.
                                nR_Linha += 1
                                linha_Lote += 1
                                Codigo_Remessa += 1

                                ' Segment R is written only when the title's fine (parsed back
                                ' from its "Standard" text) or the account's interest rate is
                                ' above zero. A title therefore adds 2 or 3 records to the batch.
                                If CDbl(vl_Multa_Boleto) > 0 OrElse CDbl(PR_JUROS) > 0 Then
                                    If Not IsDBNull(rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                        SrArquivo.Write(Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {0}", rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value), Nothing, False)) 'Codigo do Banco
                                    Else
                                        SrArquivo.Write("136") 'Codigo do Banco
                                    End If
                                    SrArquivo.Write("0001") 'Numero Lote
                                    SrArquivo.Write("3") ' Tipo de Registro
                                    Sequencial_Registro += 1
                                    SrArquivo.Write(Sequencial_Registro.ToString.PadLeft(5, "0"))
                                    SrArquivo.Write("R")
                                    SrArquivo.Write(Space(1))
                                    SrArquivo.Write(ObterComandoBaixa(rsTitulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rsTitulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value))
                                    ' For layouts "000" and "085" the second-discount block is
                                    ' blank. Other layouts fill it with zeros.
                                    If String.Equals(versao_layout, "000") Or String.Equals(versao_layout, "085") Then 'Identifica se é layout antigo
                                        SrArquivo.Write(Space(48)) 'Desconto 2
                                    Else
                                        SrArquivo.Write("0000000000000000000000000000000000000000000000000")
                                    End If

                                    ' Gerar multa e juros
                                    Dim mostrarValorMulta As Boolean = CBool(rsTitulos.Fields("X_MOSTRAR_VALOR_MULTA").Value)
                                    ' This display flag is read from the title row and is separate
                                    ' from the agreement-level flag used in segment P. It selects
                                    ' code "1" (true) or "2" (false) for the fine field.
                                    If String.Equals(versao_layout, "000") Or String.Equals(versao_layout, "085") Then 'Identifica se é layout antigo
                                        If mostrarValorMulta Then
                                            SrArquivo.Write("1") ' 52
                                        Else
                                            SrArquivo.Write("2") ' 52
                                        End If
                                        SrArquivo.Write(Space(8)) ' 53 a 60
                                        Dim valorMulta As Double = 0

                                        ' DoubleValue supplies 0.0 as the fallback. The title's
                                        ' own fine percentage wins when it is positive; otherwise
                                        ' the agreement's percentage is used.
                                        If DoubleValue(rsTitulos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0.0) > 0 Then
                                            valorMulta = DoubleValue(rsTitulos.Fields("PR_MULTA_BOLETO_ENTIDADE"), 0.0)
                                        Else
                                            valorMulta = DoubleValue(rsConvenio.Fields("PR_MULTA_BOLETO"), 0.0)
                                        End If

                                        ' When the value is displayed, the fine is an amount: a
                                        ' percentage of the installment when the write-off flag is
                                        ' "1", otherwise of the balance. A balance of 200 at 2%
                                        ' gives 4, formatted "0000000000004,00", then
                                        ' "000000000000400". When it is not displayed, the
                                        ' percentage itself is written: 2 gives "000000000000200".
                                        If mostrarValorMulta Then

                                            Dim sldParcela As Decimal

                                            If rsTitulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                sldParcela = CDec(rsTitulos.Fields("VL_PARCELA").Value)
                                            Else
                                                sldParcela = CDec(rsTitulos.Fields("VL_SALDO").Value)
                                            End If
                                            ' Gerar percentual de multa
                                            SrArquivo.Write((Replace(Format((Convert.ToDouble(sldParcela) * valorMulta) / 100, "0000000000000.00"), ",", "")))
                                        Else
                                            ' Gerar valor de multa
                                            SrArquivo.Write(Replace(Format(valorMulta, "0000000000000.00"), ",", ""))
                                        End If
                                    Else
                                        ' Other layouts write one blank and zero-filled fields in
                                        ' place of the fine code, date and value.
                                        SrArquivo.Write(Space(1)) '53
                                        SrArquivo.Write("00000000") '54 a 61
                                        SrArquivo.Write("00000000000000") '61 a 74
                                    End If

                                    ' The rest of segment R is blanks for reserved use and two
                                    ' message lines. The last block is blanks or zeros depending
                                    ' on the layout.
                                    SrArquivo.Write(Space(10)) 'Branco - Reservado uso exclusivo
                                    SrArquivo.Write(Space(40)) 'Mensagem 3
                                    SrArquivo.Write(Space(40)) 'Mensagem 4
                                    SrArquivo.Write(Space(20))
                                    If String.Equals(versao_layout, "000") Or String.Equals(versao_layout, "085") Then 'Identifica se é layout antigo
                                        SrArquivo.Write(Space(32))
                                    Else
                                        SrArquivo.Write("00000000000000000000000000000000")
                                    End If
                                    SrArquivo.Write(Space(9))
                                    SrArquivo.Write(vbNewLine)

                                    ' Segment R is counted only when it was written.
                                    nR_Linha += 1
                                    linha_Lote += 1
                                    Codigo_Remessa += 1
                                End If
                                ' The next staged title is processed; the loop ends at EOF.
                                rsTitulos.MoveNext()
                            End While
                            ' The titles recordset is closed and released once all its segments
                            ' are written.
                            rsTitulos.Close()
                            rsTitulos = Nothing
                        End If

                        If NR_CodigoMoeda = "" Then
                            Dim NR_Remessa_Formatado As String = (CDbl(rsConvenio.Fields("NR_REMESSA").Value) + 1).ToString.PadLeft(4, "0")
                        End If


                        ' Counts the batch trailer itself. One title with P, Q and R gives 1 + 3 +
                        ' 1 = 5, written as "000005".
                        linha_Lote += 1
                        SrArquivo.Write(If(NR_CodigoMoeda <> "", NR_CodigoMoeda, "136")) ' Codigo do Banco
                        SrArquivo.Write("0001") ' Numero do Lote
                        SrArquivo.Write("5") ' Tipo de Registro
                        SrArquivo.Write(Space(9)) ' Uso exclusivo FEBRABAN/CNAB
                        SrArquivo.Write(linha_Lote.ToString.PadLeft(6, "0"))
                        Dim qtd_Titulos As Object = BuscarQuantidadeSomaTitulos()
                        ' The quantity and total fields of the batch trailer are written as
                        ' zero-filled blocks.
                        SrArquivo.Write(New String("0"c, 23))
                        SrArquivo.Write("000000")
                        SrArquivo.Write("".PadLeft(17, "0"))
                        SrArquivo.Write("000000")
                        SrArquivo.Write("".PadLeft(17, "0"))
                        SrArquivo.Write("000000")
                        SrArquivo.Write("".PadLeft(18, "0"))
                        ' Layout "000" writes eight zeros here, and any other layout eight blanks,
                        ' before the final 116 blanks.
                        If String.Equals(versao_layout, "000") Then
                            SrArquivo.Write("00000000")
                        Else
                            SrArquivo.Write(Space(8))
                        End If

                        SrArquivo.Write(Space(116))
                        SrArquivo.Write(vbNewLine)

                        ' The file trailer resolves its bank code with the same query and fallback
                        ' used for the detail segments.
                        If Not IsDBNull(rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                            SrArquivo.Write(Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_BANCO FROM TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE CD_BACEN = {0}", rsConvenio.Fields("CD_BANCO_CORRESPONDENTE").Value), Nothing, False)) 'Codigo do Banco
                        Else
                            SrArquivo.Write("136") 'Codigo do Banco
                        End If
                        ' The file trailer uses batch "9999", record type "9", nine blanks and a
                        ' batch count of one.
                        SrArquivo.Write("9999") ' Lote de servicos
                        SrArquivo.Write("9") ' Tipo de Retorno
                        SrArquivo.Write(Space(9)) ' Uso exclusivo FEBRABAN/CNAB
                        SrArquivo.Write("000001") ' Numero de Lote
                        ' The count grows by 2 to include the file header and this file trailer.
                        ' With two titles that both have R: 8 + 2 = 10, written as "000010".
                        linha_Lote += 2
                        ' The computed record count is written with or without a correspondent
                        ' bank; only the next field differs.
                        SrArquivo.Write(Format(linha_Lote, "000000"))
                        SrArquivo.Write(If(NR_CodigoMoeda = "", "000001", "000000"))
                        SrArquivo.Write(Space(205))
                        SrArquivo.Write(vbNewLine)
                        ' Closing flushes the file to disk. The file is complete before NR_REMESSA
                        ' is updated, so an error in the update leaves the file written while the
                        ' counter stays unchanged.
                        SrArquivo.Close()
                    End If
                    ' The agreement recordset is read up to the file trailer and released only
                    ' afterwards.
                    rsConvenio.Close()
                    rsConvenio = Nothing

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()
                    Dim cn As ADODB.Connection = ConexaoBd.CnBanco
                    ' Raises the stored counter by exactly the 1 that was added when writing the
                    ' headers. The next run therefore writes the following number. The update is
                    ' keyed by Cd_Convenio, while the header queries use the convênio text, so
                    ' both must name the same agreement.
                    sSQL = String.Format("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = {0}", Cd_Convenio)
                    cn.Execute(sSQL)

                    ' Runs only after the file is closed and the counter raised. Errors before
                    ' this point skip it.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' The writer is closed only if it was opened. Both recordsets are closed
                    ' through Fechar_Recordset, and the error is reported with this method's name,
                    ' after which the method returns normally.
                    If SrArquivo IsNot Nothing Then
                        SrArquivo.Close()
                    End If
                    Fechar_Recordset(rsTitulos)
                    Fechar_Recordset(rsConvenio)
                    Call Trata_Erros(ex.Message & vbNewLine & _
                                     "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

#End Region

End Class
