' Builds a fixed-width remittance text file of boletos for the agreement code typed in
' txt_Convenio: a header line built from the agreement row, one detail line per boleto staged for
' the current user, and a trailer with counts and summed balances. Control passes from a save
' dialog, whose starting folder comes from the agreement, through two ADODB recordsets on the
' shared CnBanco connection into a single StreamWriter. A counter numbers every line in order.
' After the writer is closed, the agreement's remittance number is incremented and
' Atualiza_Titulos_Gerados is called. Any exception inside the Try closes the writer and is
' reported through Trata_Erros.
Imports ADODB
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "ARQUIVOS REMESSA"

    ''' <summary>
    ''' Writes the whole file in one pass. Header fields come from rsConvenio and detail fields from
    ''' rsBoletos, so each written width must stay fixed for the columns that follow to line up.
    ''' </summary>
    Private Sub Gera_Arquivo_Real()

        'Declaração das Variáveis
        Dim Conf As Integer

        ' These address parts are declared once for the whole method and are not reset for each
        ' boleto. A part left unassigned for one boleto keeps the value from the previous boleto.
        Dim Endereco As String = ""
        Dim Bairro As String = ""
        Dim CEP As String = ""
        Dim Cidade As String = ""
        Dim UF As String = ""

        Dim StrSql As String

        Dim rsBoletos As New ADODB.Recordset
        Dim rsConvenio As New ADODB.Recordset
        Dim rsFilial As New ADODB.Recordset

        Dim dlArquivo As New SaveFileDialog
        ' Each of these holds either the boleto's own value or the agreement's default, chosen
        ' again inside the loop for every boleto.
        Dim PercMulta As String = ""
        Dim PercJuro As String = ""
        Dim NumDiasProtesto As String = ""
        Dim NumDiasDesc As String = ""

        ' NumConvenio is filled by implicit conversion of txt_Convenio.Text before the Try, so
        ' non-numeric text raises an exception that this method's Catch does not handle.
        Dim NumConvenio As Long
        Dim Total_Registro As Long
        Dim EmpresaCNPJ As String
        Dim ClienteCNPJ As String

        ' VlrTitulos is a string that holds a running total in cents. It is converted to a number
        ' on every addition and again when the trailer is written.
        Dim VlrTitulos As String

        Conf = 1

        NumConvenio = txt_Convenio.Text

        VlrTitulos = 0
        Total_Registro = 0

        'Verifica Existência do Diretório 'REMESSAS'
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            ' This default folder is used only when the agreement has no DS_CAMINHO_REMESSA
            ' configured.
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        With dlArquivo
            .Title = "Arquivo Texto"
            .FileName = "remessa.txt"
            .Filter = "Texto (*.txt) |*.txt"

            ' Reads the configured output folder for this agreement. When it is non-blank, the
            ' folder is created if missing and becomes the dialog's starting directory.
            Dim CaminhoRemessa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & NumConvenio, "", "")

            If Trim(CaminhoRemessa) <> "" Then
                If Not Directory.Exists(CaminhoRemessa) Then
                    Directory.CreateDirectory(CaminhoRemessa)
                End If
                .InitialDirectory = CaminhoRemessa
            Else
                .InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
            End If

            ' If the dialog is cancelled or the name is blank, the method ends with no file
            ' written and no database change.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If Trim(.FileName) <> "" Then

                    ' False means an existing file is overwritten, not appended to. ASCII encoding
                    ' turns non-ASCII characters into '?', which is why the address text passes
                    ' through RemoveAcentos below.
                    Dim sw As StreamWriter = New StreamWriter(.FileName, False,
                        System.Text.Encoding.ASCII)
                    With sw

                        Try
                            ' DoEvents lets the main form repaint its status bar while this long
                            ' loop runs on the UI thread.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                            Application.DoEvents()

                            With rsConvenio
                                .ActiveConnection = CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' The agreement code is concatenated straight into the SQL, so it
                                ' must already be numeric, as ensured when NumConvenio was
                                ' assigned.
                                StrSql = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & NumConvenio
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConvenio, StrSql)
                                StrSql = String.Empty

                                ' With no agreement row only a message is shown. Execution then
                                ' still reaches the code after this block, which closes an empty
                                ' file, increments NR_REMESSA and calls Atualiza_Titulos_Gerados.
                                If .RecordCount = 0 Then
                                    MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Else

                                    frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                                    Application.DoEvents()

                                    'CABEÇALHO
                                    '1 0 2
                                    sw.Write("01REMESSA01COBRANCA       ")

                                    ' Header account block: a zero, the agency as 4 digits, a
                                    ' zero, then the account as 7 digits. CDbl plus a "0000" mask
                                    ' pads with leading zeros, e.g. agency 123 becomes "0123".
                                    sw.Write("0")
                                    'Código da Agência
                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000"))
                                    sw.Write("0")
                                    'Número da Conta
                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_CONTACORRENTE").Value), "0000000"))

                                    '3 0 9 
                                    sw.Write(Space(7))


                                    ' Forces the branch name to exactly 30 characters: longer
                                    ' names are cut, and shorter ones are padded with spaces, e.g.
                                    ' 12 characters plus 18 spaces.
                                    If Len(rsConvenio.Fields("DS_FILIAL").Value) > 30 Then
                                        sw.Write(Mid(rsConvenio.Fields("DS_FILIAL").Value, 1, 30))
                                    Else
                                        sw.Write(rsConvenio.Fields("DS_FILIAL").Value & Space(30 - Len(rsConvenio.Fields("DS_FILIAL").Value)))
                                    End If

                                    sw.Write("356BANCO REAL S.A.")

                                    'Data da Geração do Arquivo
                                    sw.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))

                                    ' Blank filler follows. The remittance number is then written
                                    ' as the stored NR_REMESSA plus one, e.g. 41 becomes "0042",
                                    ' which matches the increment applied to the table after the
                                    ' file is written.
                                    sw.Write(Space(8))
                                    sw.Write(Space(282))

                                    'Número da Remessa
                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_REMESSA").Value) + 1, "0000"))

                                    ' Header sequence "000001". vbNewLine ends the line with CR
                                    ' LF, the same as every detail line.
                                    sw.Write(Format(Conf, "000000") & vbNewLine)

                                    Conf += 1

                                    With rsBoletos
                                        .ActiveConnection = CnBanco
                                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                        ' Only staging rows belonging to the current user are
                                        ' exported, so each user's staged boletos stay separate.
                                        StrSql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsBoletos, StrSql)
                                        StrSql = String.Empty

                                        '--CNPJ DA EMPRESA
                                        EmpresaCNPJ = Replace(rsBoletos.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                                        ' The company document comes from the first staged row and
                                        ' is reused for every detail line. Dots, slash and hyphen
                                        ' are removed, so a formatted CNPJ becomes 14 bare digits.
                                        ' This read happens before the record count check, so an
                                        ' empty result leaves the recordset at EOF, the field read
                                        ' raises an error and the Catch runs.
                                        EmpresaCNPJ = Replace(EmpresaCNPJ, "/", "")
                                        EmpresaCNPJ = Replace(EmpresaCNPJ, "-", "")

                                        ClienteCNPJ = ""

                                        If .RecordCount > 0 Then

                                            Do While Not rsBoletos.EOF

                                                ' A value of the boleto's entity is used when it is
                                                ' greater than zero; zero or less falls back to the
                                                ' agreement's default. The same rule applies to
                                                ' interest, protest days and discount days.
                                                If rsBoletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 Then
                                                    PercMulta = rsBoletos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                                Else
                                                    PercMulta = rsConvenio.Fields("PR_MULTA_BOLETO").Value
                                                End If

                                                If rsBoletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value > 0 Then
                                                    PercJuro = rsBoletos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                                Else
                                                    PercJuro = rsConvenio.Fields("PR_JUROS_BOLETO").Value
                                                End If

                                                If rsBoletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value > 0 Then
                                                    NumDiasProtesto = rsBoletos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                                Else
                                                    NumDiasProtesto = rsConvenio.Fields("NR_DIAS_PROTESTO").Value
                                                End If

                                                If rsBoletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value > 0 Then
                                                    NumDiasDesc = rsBoletos.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                                Else
                                                    NumDiasDesc = rsConvenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                                End If

                                                ' The status bar shows the document number as 8
                                                ' digits, e.g. 123 becomes "00000123".
                                                frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rsBoletos.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                                Application.DoEvents()

                                                'Verifica se o Boleto Tem Ocorrência de Baixa
                                                If rsBoletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or rsBoletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                                    ' This branch writes an instruction line for a
                                                    ' boleto flagged for write-off or for a due-date
                                                    ' change. All other boletos take the Else branch,
                                                    ' which writes a new-entry line with occurrence
                                                    ' "01".
                                                    sw.Write("1")
                                                    ' A 14-digit company document is typed "02" and
                                                    ' anything shorter "01". Either way it is written
                                                    ' left-padded with zeros to 14 characters, e.g. an
                                                    ' 11-digit number gains three leading zeros.
                                                    If Len(EmpresaCNPJ) = 14 Then
                                                        sw.Write("02")
                                                    Else
                                                        sw.Write("01")
                                                    End If
                                                    sw.Write(EmpresaCNPJ.PadLeft(14, "0"))
                                                    sw.Write("0")
                                                    'Código da Agência
                                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000"))
                                                    sw.Write("0")
                                                    'Número da Conta
                                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_CONTACORRENTE").Value), "0000000"))
                                                    ' Filler and a fixed "00" come before the 13-digit
                                                    ' nosso número.
                                                    sw.Write(Space(32))
                                                    sw.Write("00")

                                                    'Código de Controle da Emp (Número de Contrato) 
                                                    sw.Write(Format(CDbl(rsBoletos.Fields("NR_NOSSO_NUMERO").Value), "0000000000000")) '13 01 13

                                                    '9 14 22
                                                    sw.Write(Space(31))

                                                    'Identificação da Ocorrência
                                                    sw.Write(GetCodigoOcorrencia(CBool(rsBoletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value), rsBoletos.Fields("NR_CONVENIO").Value)) '2 53 54

                                                    ' CBool turns the "1"/"0" flag into True/False, so
                                                    ' GetCodigoOcorrencia receives whether this is a
                                                    ' write-off together with the boleto's agreement
                                                    ' number, and it returns the occurrence code.
                                                    sw.Write(Space(10)) '14 55 68

                                                    'Data do Vencimento do Título
                                                    If rsBoletos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso rsBoletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then

                                                        ' The new due date is sent only for a pure due-date
                                                        ' change, meaning the change flag is "1" and the
                                                        ' write-off flag is "0". A write-off sends zeros.
                                                        sw.Write(Format(CDate(rsBoletos.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                                    Else
                                                        sw.Write("000000")
                                                    End If

                                                    'Se Título tiver Ocorrência de Baixa Usa o Valor da Parcela
                                                    If rsBoletos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then

                                                        ' The amount is written in cents, truncated by Int,
                                                        ' in 13 digits, e.g. 123.456 becomes 12345 and
                                                        ' "0000000012345". A write-off sends VL_PARCELA and
                                                        ' a due-date change sends VL_SALDO.
                                                        sw.Write(Format(Int(rsBoletos.Fields("VL_PARCELA").Value * 100), "0000000000000")) '13 153 165 VlrTitulos
                                                    Else
                                                        sw.Write(Format(Int(rsBoletos.Fields("VL_SALDO").Value * 100), "0000000000000")) '13 153 165 VlrTitulos
                                                    End If

                                                    ' Fixed fillers follow, matching the column ranges
                                                    ' noted beside them.
                                                    sw.Write("000")  '3 166 168
                                                    sw.Write(Space(5))   '5 169 173
                                                    sw.Write("00")   '2 174 175
                                                    sw.Write(Space(1))   '1 176 176

                                                    'DATA DA EMISSAO DO TITULO
                                                    sw.Write("000000") '6 177 182

                                                    sw.Write(Space(4))   '4 183 186
                                                    ' This value is VL_SALDO times the chosen interest
                                                    ' rate, rounded by the mask with no scaling to
                                                    ' cents, e.g. 150 × 2 gives "0000000000300".
                                                    sw.Write(Format(rsBoletos.Fields("VL_SALDO").Value * CDbl(PercJuro), "0000000000000")) '13 187 199
                                                    sw.Write("000000")   '6 200 205
                                                    sw.Write("0000000000000") '13 206 218

                                                    '13 219 231
                                                    sw.Write("0000000000000")
                                                    ' The instruction line ends here. The payer block
                                                    ' written after the If is shared by both branches.
                                                    sw.Write("0000000000000")

                                                Else
                                                    'DETALHE
                                                    sw.Write("1")

                                                    '2 1 15
                                                    If Len(EmpresaCNPJ) = 14 Then
                                                        ' Same company-document typing rule as the
                                                        ' instruction branch: 14 digits gives "02",
                                                        ' otherwise "01".
                                                        sw.Write("02")
                                                    Else
                                                        sw.Write("01")
                                                    End If

                                                    sw.Write(EmpresaCNPJ.PadLeft(14, "0"))

                                                    'Código do Participante
                                                    sw.Write("0")

                                                    'Código da Agência
                                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000"))
                                                    ' Zero separator between agency and account, as in
                                                    ' the header.
                                                    sw.Write("0")

                                                    'Número da Conta
                                                    sw.Write(Format(CDbl(rsConvenio.Fields("NR_CONTACORRENTE").Value), "0000000"))

                                                    'Filler
                                                    sw.Write(Space(32))
                                                    ' Fixed "00" before the nosso número, keeping the
                                                    ' same layout as the instruction line.
                                                    sw.Write("00")

                                                    'Controle da Empresa
                                                    sw.Write(Format(CDbl(rsBoletos.Fields("NR_NOSSO_NUMERO").Value), "0000000000000"))

                                                    'Filler
                                                    sw.Write(Space(31))

                                                    'CÓDIGO DA OCORRÊNCIA
                                                    sw.Write("01")
                                                    ' The due date is always sent for a new entry, taken
                                                    ' from DT_VENCIMENTO through CDate.
                                                    sw.Write(Space(10))  '14 55 68

                                                    'Data do Vencimento do Título
                                                    sw.Write(Format(CDate(rsBoletos.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                                    '13 153 165 VlrTitulos
                                                    sw.Write(Format(Int(rsBoletos.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                                    'Número do Banco Depositário
                                                    sw.Write("356")
                                                    ' Fillers and fixed codes around the bank number
                                                    ' keep the following fields in their columns.
                                                    sw.Write(Space(5))  '5 169 173
                                                    sw.Write("01")  '2 174 175
                                                    ' The emission date is then formatted straight from
                                                    ' DT_EMISSAO without CDate, so the field must
                                                    ' already hold a date value.
                                                    sw.Write(Space(1)) '1 176 176

                                                    'DATA DA EMISSÃO DO TXT
                                                    sw.Write(Format(rsBoletos.Fields("DT_EMISSAO").Value, "ddMMyy")) 'Data da Emissão

                                                    ' Filler before the interest value, which uses the
                                                    ' same saldo × rate formula as the instruction line.
                                                    sw.Write(Space(4)) '4 183 186

                                                    '13 187 199 VL_JUROS_DESCONTO
                                                    sw.Write(Format(rsBoletos.Fields("VL_SALDO").Value * CDbl(PercJuro), "0000000000000"))

                                                    ' Fixed constant for this field, followed by zeroed
                                                    ' discount, IOF and rebate amounts.
                                                    sw.Write("888888")   '6 200 205

                                                    '13 206 218 VL_DESCONTO
                                                    sw.Write("0000000000000")

                                                    '13 219 231 VL_IOF
                                                    sw.Write("0000000000000")

                                                    '13 232 244 VL_ABATIMENTO
                                                    sw.Write("0000000000000")

                                                End If

                                                ' The payer's document is stripped of dots, slash
                                                ' and hyphen the same way as the company's.
                                                ClienteCNPJ = Replace(rsBoletos.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                                ClienteCNPJ = Replace(ClienteCNPJ, "/", "")
                                                ClienteCNPJ = Replace(ClienteCNPJ, "-", "")

                                                ' The billing address is used whenever
                                                ' DS_ENDERECO_COBRANCA is present; otherwise the
                                                ' main address is used. Parts are joined with single
                                                ' spaces, and the neighborhood is both appended to
                                                ' Endereco and kept separately in Bairro.
                                                If Not IsDBNull(rsBoletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                    If Not IsDBNull(rsBoletos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                        Endereco = rsBoletos.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                        ' Number and letter are appended without
                                                        ' RemoveAcentos, so only the text parts are cleaned
                                                        ' of accents.
                                                        Endereco = Endereco & " " & rsBoletos.Fields("NR_NUMERO_COBRANCA").Value
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_LETRA_COBRANCA").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_LETRA_COBRANCA").Value
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    ' Bairro is set only when the neighborhood is not
                                                    ' null, so a null keeps the previous boleto's value.
                                                    If Not IsDBNull(rsBoletos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                        Bairro = rsBoletos.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                Else
                                                    ' Main-address fallback, built in the same order:
                                                    ' street, number, letter, complement, neighborhood.
                                                    If Not IsDBNull(rsBoletos.Fields("DS_ENDERECO").Value) Then
                                                        Endereco = rsBoletos.Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("NR_NUMERO").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("NR_NUMERO").Value
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_LETRA").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_LETRA").Value
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_COMPLEMENTO").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_BAIRRO").Value) Then
                                                        Endereco = Endereco & " " & rsBoletos.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                    If Not IsDBNull(rsBoletos.Fields("DS_BAIRRO").Value) Then
                                                        Bairro = rsBoletos.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos
                                                    End If

                                                End If

                                                ' The joined address is trimmed and cut to 40
                                                ' characters, e.g. a 55-character address loses its
                                                ' tail, usually the neighborhood.
                                                Endereco = Microsoft.VisualBasic.Left(Trim(Endereco), 40)

                                                ' Billing city and CEP are used only when both are
                                                ' non-null. This choice is separate from the address
                                                ' choice above, so street and city can come from
                                                ' different sets. UF is taken without a null check.
                                                If Not IsDBNull(rsBoletos.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(rsBoletos.Fields("NR_CEP_COBRANCA").Value) Then
                                                    ' Hyphen and dot are removed from the CEP, e.g.
                                                    ' "01234-567" becomes "01234567".
                                                    CEP = Replace(Trim(rsBoletos.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                                    CEP = Replace(CEP, ".", "")
                                                    Cidade = Microsoft.VisualBasic.Left(Trim(rsBoletos.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                                    UF = rsBoletos.Fields("DS_UF_COBRANCA").Value
                                                Else
                                                    CEP = Replace(Trim(rsBoletos.Fields("NR_CEP").Value), "-", "")
                                                    CEP = Replace(CEP, ".", "")
                                                    Cidade = Microsoft.VisualBasic.Left(Trim(rsBoletos.Fields("DS_CIDADE").Value), 15)
                                                    UF = rsBoletos.Fields("DS_UF").Value
                                                End If

                                                ' The payer's document is typed "02" when it has 14
                                                ' digits. Otherwise it is typed "01", padded to 14,
                                                ' and written as its first nine characters, three
                                                ' spaces, then characters ten and eleven, which
                                                ' keeps the field at 14 characters.
                                                If Len(ClienteCNPJ) = 14 Then
                                                    sw.Write("02")
                                                    ClienteCNPJ = ClienteCNPJ.PadLeft(14, "0")
                                                    sw.Write(ClienteCNPJ)
                                                Else
                                                    sw.Write("01")
                                                    ClienteCNPJ = ClienteCNPJ.PadLeft(14, "0")
                                                    sw.Write(Mid(ClienteCNPJ, 1, 9) & Space(3) & Mid(ClienteCNPJ, 10, 2))

                                                End If


                                                'Razão Social do Cliente
                                                If Len(rsBoletos.Fields("DS_ENTIDADE").Value) > 40 Then
                                                    ' The payer name is forced to exactly 40 characters,
                                                    ' cut or space-padded like the branch name in the
                                                    ' header.
                                                    sw.Write(Mid(rsBoletos.Fields("DS_ENTIDADE").Value, 1, 40))
                                                Else
                                                    sw.Write(rsBoletos.Fields("DS_ENTIDADE").Value & Space(40 - Len(rsBoletos.Fields("DS_ENTIDADE").Value)))
                                                End If
                                                ' {0,-40} left-aligns and pads with spaces on the
                                                ' right, so address and neighborhood always fill 40
                                                ' and 12 characters.
                                                sw.Write(String.Format("{0,-40}", Mid(Endereco, 1, 40)))
                                                sw.Write(String.Format("{0,-12}", Mid(Bairro, 1, 12)))
                                                ' The CEP is split into its first five and next
                                                ' three characters. A shorter CEP yields shorter
                                                ' parts and shifts the fields that follow.
                                                sw.Write(Mid(CEP, 1, 5))
                                                sw.Write(Mid(CEP, 6, 3))
                                                ' The city is padded to 15 characters. UF is written
                                                ' with no padding, so its length directly affects
                                                ' every later column.
                                                sw.Write(Cidade & Space(15 - Len(Cidade)))
                                                sw.Write(UF)
                                                ' Blank filler, then two fixed "7" characters before
                                                ' the sequence number.
                                                sw.Write(Space(40))
                                                sw.Write(Space(1))
                                                sw.Write("7")
                                                sw.Write("7")

                                                'Sequencial do Registro no Lote
                                                sw.Write(Format(Conf, "000000") & vbNewLine)
                                                'Soma Saldo
                                                VlrTitulos = CDbl(VlrTitulos) + Format(Int(rsBoletos.Fields("VL_SALDO").Value * 100), "0000000000000")
                                                ' VlrTitulos, just above, adds each boleto's
                                                ' VL_SALDO in cents, even for write-offs that wrote
                                                ' VL_PARCELA. The zero-padded string is added back
                                                ' as a number, e.g. 0 + "0000000010050" gives 10050.
                                                ' Conf then moves to the next line number.
                                                Conf += 1

                                                ' MoveNext must stay last in the loop, after the sum
                                                ' and counter updates, or a boleto would be skipped
                                                ' or repeated.
                                                rsBoletos.MoveNext()
                                            Loop

                                            ' RecordCount is the number of detail lines written,
                                            ' because every staged row produces exactly one line.
                                            Total_Registro = rsBoletos.RecordCount

                                            rsBoletos.Close()
                                            rsBoletos = Nothing
                                        End If

                                    End With

                                    'RODAPÉ
                                    sw.Write("9")
                                    ' The trailer count adds two for the header and trailer, e.g.
                                    ' 3 boletos give "000005".
                                    sw.Write(Format(Total_Registro + 2, "000000"))
                                    ' The total of saldos in cents, as 13 digits.
                                    sw.Write(Format(CDbl(VlrTitulos), "0000000000000"))

                                    '374 26 394
                                    sw.Write(Space(374))
                                    ' The trailer's own sequence number is the Conf left after the
                                    ' last detail, e.g. 5 for 3 boletos. No line break is written
                                    ' after it.
                                    sw.Write(Format(Conf, "000000"))

                                End If

                                ' Closes the agreement recordset whether or not a row was found.
                                .Close()
                                rsConvenio = Nothing
                            End With

                            ' The writer is closed, flushing the file to disk, before any database
                            ' update. A later failure therefore leaves a complete file without the
                            ' counter increment.
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Application.DoEvents()

                            ' Advances the stored remittance number so the next file's header gets
                            ' a new value. This runs even when no agreement row was found.
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & NumConvenio)

                            ' Runs only after the file is closed and the counter updated.
                            Atualiza_Titulos_Gerados()

                            MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                            frm_Principal.st_Status.Text = "Pronto."

                        Catch ex As Exception

                            ' The writer is closed here too, so the file handle is released on
                            ' error. Whatever was written up to the error remains at the chosen
                            ' path.
                            .Close()
                            ' The exception message is combined with the current method's name
                            ' before being passed to Trata_Erros.
                            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

                        End Try

                    End With
                End If
            End If
        End With

    End Sub

#End Region 'FIM ARQUIVOS REMESSA

End Class
