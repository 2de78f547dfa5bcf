' Builds a fixed-width bank collection remittance text file from the receivable titles the current
' user has selected and the collection agreement typed on the form. The save dialog opens in the
' folder stored for that agreement, or in a Remessas folder beside the executable. The method
' reads the agreement row, writes one header record, then walks the user's temporary title rows,
' writing one detail record each and an extra fine record when a fine rate applies, and ends with
' a trailer. A single running counter numbers the records, so the trailer's number equals the
' count of records in the file. The stored remittance number is advanced and
' Atualiza_Titulos_Gerados is called only after the file has been written and closed.
Imports System.IO
Imports System.Reflection
Imports ADODB
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preconditions: txt_Convenio must hold a numeric agreement code, and this user's rows must
    ''' already be in SRE_TMP_FINANCEIRO_BOLETOS_REMESSA. The recordsets and the writer are all
    ''' opened and closed inside this method, and nothing is returned; the result is the file plus
    ''' the two database updates made at the end.
    ''' </summary>
    Private Sub Gera_Arquivo_Sul_Invest()
        Dim Rst As New Recordset
        Dim Rst_Itens As New Recordset
        Dim Rst_Entidade As New Recordset
        Dim Msql As String
        Dim Arq_Remessa As New SaveFileDialog
        ' Running record sequence number, starting at 1 for the header. Each header, detail and
        ' fine record writes it and then adds one. The trailer writes it without adding. For
        ' example, two titles where only the first has a fine give header 1, detail 2, fine 3,
        ' detail 4 and trailer 5.
        Dim Nr_Documento As Integer = 1
        Dim X_Tipo_Especie As String = String.Empty
        Dim Pr_Juros As String = String.Empty
        Dim Pr_Multa As String = String.Empty
        Dim Nr_Dias_Protesto As String = String.Empty
        Dim Nr_Dias_Desconto As String = String.Empty
        Dim Arquivo As IO.StreamWriter
        Dim Ds_EnderecoCobrancaSacado As String = String.Empty
        Dim Nr_Codigo_Sacado As String = String.Empty
        Dim Nr_CepCobrancaSacado As String = String.Empty
        Dim Nm_CidadeCobrancaSacado As String = String.Empty
        Dim Ds_EstadoCobrancaSacado As String = String.Empty
        ' Converted implicitly from the text box, so the text must be numeric. The same value
        ' selects the agreement row, the stored folder and the counter that is incremented at the
        ' end.
        Dim Nr_Convenio As Long = Me.txt_Convenio.Text
        Dim Caminho As String
        Dim CHAVENFE As String = String.Empty
        Dim NR_TELEFONE As String = String.Empty

        ' Fallback folder used as the dialog's starting point when the agreement has no stored
        ' path. It is created up front so the dialog always has an existing directory to open in.
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        Arq_Remessa.Title = "Arquivo Texto"
        Arq_Remessa.FileName = "remessa.txt"
        Arq_Remessa.Filter = "Texto (*.txt) |*.txt"
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Caminho Gerar Arquivo Remessa."
        ' DoEvents lets the status bar repaint before the database lookup blocks the UI thread.
        ' The same pattern repeats before each slow step below.
        Application.DoEvents()
        ' Reads the agreement's own remittance folder through the shared lookup helper. A
        ' non-blank result is created if missing and becomes the dialog's starting folder.
        Caminho = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CAMINHO_REMESSA",
                                     "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                     "CD_CONVENIO = " & Nr_Convenio, "", "")
        If Trim(Caminho) <> "" Then
            If System.IO.Directory.Exists(Caminho) = False Then
                System.IO.Directory.CreateDirectory(Caminho)
            End If
            Arq_Remessa.InitialDirectory = Caminho
        Else
            Arq_Remessa.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        If Arq_Remessa.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Trim(Arq_Remessa.FileName) <> "" Then
                ' The file is created, or truncated when it already exists, before any data is
                ' read. That is why the empty-agreement path below has to close and delete it.
                ' ASCII encoding turns any non-ASCII character into '?', which is why text fields
                ' go through RemoveAcentos before being written.
                Arquivo = New StreamWriter(Arq_Remessa.FileName, False, System.Text.Encoding.ASCII)
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Msql = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Nr_Convenio
                        ' The client-side cursor makes RecordCount reliable, and both the empty
                        ' check and the loop below depend on it. This agreement row also supplies
                        ' the default rates, wallet, instructions and account data for every
                        ' detail record.
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Msql)
                        Msql = String.Empty
                        ' With no agreement row, the method closes and deletes the new file and
                        ' leaves before any database update, so the remittance counter is not
                        ' advanced.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            Arquivo.Close()
                            File.Delete(Arq_Remessa.FileName)
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Application.DoEvents()
                            ' Header record. Assuming each check digit is one character, the
                            ' fields add up to 400 columns: 26 fixed, 4 agency, 1 DV, 8 account, 1
                            ' DV, 6 zeros, 30 name, 18 bank code and name, 6 date, 7 sequence, 22
                            ' blanks, 7 agreement, 258 blanks and 6 record number.
                            Arquivo.Write("01REMESSA01COBRANCA       ")
                            Arquivo.Write(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000"))
                            Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            Arquivo.Write(Format(CDbl(.Fields("NR_CONTACORRENTE").Value), "00000000"))
                            Arquivo.Write(.Fields("NR_CONTACORRENTE_DV").Value)
                            Arquivo.Write("000000")
                            ' Forces the branch name to exactly 30 columns, cutting longer text
                            ' and padding shorter text with spaces. For example, a 12-character
                            ' name gets 18 trailing spaces.
                            If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                Arquivo.Write(Mid(.Fields("DS_FILIAL").Value, 1, 30))
                            Else
                                Arquivo.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value)))
                            End If
                            Arquivo.Write("001BANCO DO BRASIL")
                            ' The header date comes from the database server's clock through
                            ' Busca_DataHora_Servidor, not from the local machine, written as
                            ' ddMMyy.
                            Arquivo.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                            ' The header carries the next remittance number, not the stored one.
                            ' For example, a stored NR_REMESSA of 41 is written as 0000042, and
                            ' the UPDATE after a successful run stores 42, so both stay in step.
                            Arquivo.Write(Format(CDbl(.Fields("NR_REMESSA").Value) + 1, "0000000"))
                            Arquivo.Write(Space(22))
                            ' The leader agreement number is preferred when present; otherwise the
                            ' agreement's own number fills the same 7 columns.
                            If Not IsDBNull(.Fields("NR_CONVENIO_LIDER").Value) Then
                                Arquivo.Write(Format(CDbl(.Fields("NR_CONVENIO_LIDER").Value), "0000000"))
                            Else
                                Arquivo.Write(Format(CDbl(.Fields("NR_CONVENIO").Value), "0000000"))
                            End If
                            Arquivo.Write(Space(258))
                            Arquivo.Write(Format(Nr_Documento, "000000") & vbNewLine)
                            Nr_Documento = Nr_Documento + 1
                            With Rst_Itens
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                ' Rows are filtered by Codigo_Usuario, so each user's selection in
                                ' the temporary table produces its own file.
                                Msql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Msql)
                                Msql = String.Empty
                                ' The payee's document number is taken once from the first row and
                                ' reused in every detail record. Dots, slashes and hyphens are
                                ' stripped, so 12.345.678/0001-90 becomes 14 digits and later
                                ' selects type 02, while an 11-digit CPF selects 01.
                                If .RecordCount > 0 Then
                                    Nr_Codigo_Sacado = Replace(.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                                    Nr_Codigo_Sacado = Replace(Nr_Codigo_Sacado, "/", "")
                                    Nr_Codigo_Sacado = Replace(Nr_Codigo_Sacado, "-", "")
                                End If
                                Dim Nr_Codigo_Cliente As String = ""
                                If .RecordCount > 0 Then
                                    Dim x_NossoNumeroInteiro As String
                                    ' Holds the nosso número for the current title. It is reset to
                                    ' 0 whenever the agreement does not generate one.
                                    x_NossoNumeroInteiro = 0
                                    Do While .EOF = False
                                        ' Fetches the title's electronic invoice key by
                                        ' CD_LANCAMENTO. It is appended at the end of the detail
                                        ' record, and a blank key becomes 44 zeros so that tail
                                        ' keeps its width.
                                        CHAVENFE = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CHAVE_NFE", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value, "", "")
                                        If Trim(CHAVENFE) = "" Then
                                            CHAVENFE = CHAVENFE.PadLeft(44, "0")
                                        End If
                                        ' Each rate and day count below prefers the entity-level
                                        ' value when it is above zero and otherwise falls back to
                                        ' the agreement's value. For example, an entity fine of 0
                                        ' and an agreement fine of 2 gives 2.
                                        If CDbl(Rst_Itens.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            Pr_Multa = Rst_Itens.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                        Else
                                            Pr_Multa = Rst.Fields("PR_MULTA_BOLETO").Value
                                        End If
                                        ' The Standard format gives two decimals in the current
                                        ' culture, so 2 becomes 2.00 or 2,00. The fine record
                                        ' below parses this string again and also tests it against
                                        ' zero.
                                        Pr_Multa = Format(CDbl(Pr_Multa), "Standard")
                                        If CDbl(Rst_Itens.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            Pr_Juros = Rst_Itens.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                        Else
                                            Pr_Juros = Rst.Fields("PR_JUROS_BOLETO").Value
                                        End If
                                        If CDbl(Rst_Itens.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            Nr_Dias_Protesto = Rst_Itens.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                        Else
                                            Nr_Dias_Protesto = Rst.Fields("NR_DIAS_PROTESTO").Value
                                        End If
                                        If CDbl(Rst_Itens.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            Nr_Dias_Desconto = Rst_Itens.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        Else
                                            Nr_Dias_Desconto = Rst.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                        Application.DoEvents()

                                        ' Three-column species prefix, used only by the
                                        ' registration branch. Wallets 31 and 51 give "SD ",
                                        ' wallet 12 gives "AIU", any other wallet gives "AI ", and
                                        ' agreements without the prefix flag get three blanks.
                                        If Rst.Fields("X_PREFIXO_TITULO").Value = True Then

                                            If Rst.Fields("NR_CARTEIRA").Value = 31 Or
                                               Rst.Fields("NR_CARTEIRA").Value = 51 Then
                                                X_Tipo_Especie = "SD "
                                            Else
                                                If Rst.Fields("NR_CARTEIRA").Value = 12 Then
                                                    X_Tipo_Especie = "AIU"
                                                Else
                                                    X_Tipo_Especie = "AI "
                                                End If
                                            End If
                                        Else
                                            X_Tipo_Especie = Space(3)
                                        End If
                                        ' Rows flagged for write-off or for a due-date change get
                                        ' an occurrence record that leaves most registration
                                        ' fields zeroed. All other rows get a full registration
                                        ' record. Both branches start with record type 7 and share
                                        ' the fields written after the branch.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or
                                           .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                            Arquivo.Write("7")
                                            If Len(Nr_Codigo_Sacado) = 14 Then
                                                Arquivo.Write("02")
                                            Else
                                                Arquivo.Write("01")
                                            End If
                                            Arquivo.Write(Nr_Codigo_Sacado.PadLeft(14, "0"))
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_AGENCIA").Value), "0000"))
                                            Arquivo.Write(Rst.Fields("NR_AGENCIA_DV").Value)
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_CONTACORRENTE").Value), "00000000"))
                                            Arquivo.Write(Rst.Fields("NR_CONTACORRENTE_DV").Value)
                                            Arquivo.Write("0000000")
                                            ' Keeps the 25-column control field the same width as
                                            ' in the registration branch: 2 blanks, 12 zeros and
                                            ' 11 blanks.
                                            Arquivo.Write("  " & "000000000000" & Space(11))
                                            ' Nosso número is always 17 columns. Wallets 11, 31
                                            ' and 51, or an agreement without generation, give all
                                            ' zeros. Otherwise the 7-digit agreement number is
                                            ' followed by the 10-digit number, so agreement
                                            ' 1234567 and number 89 give 12345670000000089.
                                            Select Case Rst.Fields("NR_CARTEIRA").Value
                                                Case 11, 31, 51
                                                    ' não gera nosso numero
                                                    Arquivo.Write("00000000000000000")
                                                Case Else
                                                    If Rst.Fields("X_GERANOSSONUMERO").Value = False Then
                                                        ' não gera nosso numero
                                                        x_NossoNumeroInteiro = 0
                                                        Arquivo.Write(Format(CDbl(x_NossoNumeroInteiro), "00000000000000000"))
                                                    Else
                                                        ' CONVENIO OU VARIACAO
                                                        x_NossoNumeroInteiro = .Fields("NR_NOSSO_NUMERO").Value
                                                        Arquivo.Write((Format(CDbl(Rst.Fields("NR_CONVENIO").Value), "0000000")) & Format(CDbl(x_NossoNumeroInteiro), "0000000000"))
                                                    End If
                                            End Select
                                            ' Valor da Multa
                                            Arquivo.Write("00")
                                            Arquivo.Write("00")
                                            Arquivo.Write(Space(3))
                                            Arquivo.Write(Space(1))
                                            Arquivo.Write(Space(3))
                                            Arquivo.Write("000")
                                            Arquivo.Write("0")
                                            Arquivo.Write("000000")
                                            Arquivo.Write(Space(5))
                                            Arquivo.Write("00")
                                            ' codigo da ocorrencia 30/07/2015
                                            Arquivo.Write(GetCodigoOcorrencia(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, .Fields("NR_CONVENIO").Value))
                                            ' Placeholder matching the 10-column document-parcel
                                            ' field that the registration branch fills.
                                            Arquivo.Write("0000000-00")
                                            ' A new due date is sent only for a pure due-date
                                            ' change. When write-off is also flagged, the date
                                            ' field is zeros.
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            Else
                                                Arquivo.Write("000000")
                                            End If
                                            ' A write-off sends the parcel's original value, while
                                            ' a due-date change sends the outstanding balance.
                                            ' Either amount is truncated to whole cents, so 150.25
                                            ' becomes 0000000000015025 with 13 digits.
                                            If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                Arquivo.Write(Format(Int(.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                            Else
                                                Arquivo.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            End If
                                            Arquivo.Write("0000000 ")
                                            Arquivo.Write("00")
                                            Arquivo.Write(" ")
                                            ' Valor Abatimento 09/10/2015
                                            Arquivo.Write("000000")


                                        Else
                                            Arquivo.Write("7")
                                            If Len(Nr_Codigo_Sacado) = 14 Then
                                                Arquivo.Write("02")
                                            Else
                                                Arquivo.Write("01")
                                            End If
                                            Arquivo.Write(Nr_Codigo_Sacado.PadLeft(14, "0"))
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_AGENCIA").Value), "0000"))
                                            Arquivo.Write(Rst.Fields("NR_AGENCIA_DV").Value)
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_CONTACORRENTE").Value), "00000000"))
                                            Arquivo.Write(Rst.Fields("NR_CONTACORRENTE_DV").Value)
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_CONVENIO").Value), "0000000"))
                                            ' The control field ties the record back to the title
                                            ' as CR plus the 6-digit entry and the 6-digit parcel,
                                            ' so entry 1234, parcel 2 gives CR001234000002
                                            ' followed by 11 blanks.
                                            Arquivo.Write("CR" & Format(CDbl(.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "000000") & Space(11))

                                            Select Case Rst.Fields("NR_CARTEIRA").Value
                                                Case 11, 31, 51
                                                    ' não gera nosso numero
                                                    Arquivo.Write("00000000000000000")
                                                Case Else
                                                    If Rst.Fields("X_GERANOSSONUMERO").Value = False Then
                                                        ' não gera nosso numero
                                                        x_NossoNumeroInteiro = 0
                                                        Arquivo.Write(Format(CDbl(x_NossoNumeroInteiro), "00000000000000000"))
                                                    Else
                                                        ' CONVENIO OU VARIACAO
                                                        x_NossoNumeroInteiro = .Fields("NR_NOSSO_NUMERO").Value
                                                        Arquivo.Write(Format(CDbl(Rst.Fields("NR_CONVENIO").Value), "0000000") & Format(CDbl(x_NossoNumeroInteiro), "0000000000"))
                                                    End If
                                            End Select

                                            ' Valor Multa
                                            Arquivo.Write("00")
                                            Arquivo.Write("00")
                                            Arquivo.Write(Space(3))

                                            ' A numeric CD_AVALISTA marks the title as having a
                                            ' guarantor. The same test later chooses the guarantor
                                            ' name for the 40-column text field.
                                            If IsNumeric(.Fields("CD_AVALISTA").Value) Then
                                                Arquivo.Write("A")
                                            Else
                                                Arquivo.Write(Space(1))
                                            End If
                                            Arquivo.Write(X_Tipo_Especie)
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_VARIACAO").Value), "000"))
                                            Arquivo.Write("0")
                                            Arquivo.Write("000000")
                                            ' Collection modality 1, 2 or 3 maps to a fixed
                                            ' 5-column code. Any other value leaves the field
                                            ' blank.
                                            Select Case .Fields("NR_MODALIDADE_COBRANCA").Value
                                                Case 1
                                                    Arquivo.Write("04DSC")
                                                Case 2
                                                    Arquivo.Write("08VDR")
                                                Case 3
                                                    Arquivo.Write("02VIN")
                                                Case Else
                                                    Arquivo.Write(Space(5))
                                            End Select
                                            Arquivo.Write(Format(CDbl(Rst.Fields("NR_CARTEIRA").Value), "00"))
                                            Arquivo.Write(Format(CDbl(Rst.Fields("CD_COMANDO").Value), "00"))
                                            ' 7-digit document and 2-digit parcel joined by a
                                            ' hyphen, so document 4567, parcel 3 gives 0004567-03.
                                            ' This has the same 10 columns as the placeholder in
                                            ' the occurrence branch.
                                            Arquivo.Write(Format(CDbl(.Fields("NR_DOCUMENTO").Value), "0000000") & "-" & Format(CDbl(.Fields("NR_PARCELA").Value), "00"))
                                            Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            ' Face value is the outstanding balance truncated to
                                            ' whole cents, for example 99.9 becomes 0000000009990.
                                            Arquivo.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            Arquivo.Write("0010000 ")
                                            Arquivo.Write(Format(CDbl(Rst.Fields("CD_ESPECIE").Value), "00"))
                                            Arquivo.Write(Rst.Fields("DS_ACEITE").Value)
                                            Arquivo.Write(Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))
                                        End If

                                        ' Everything from here to the record number is written for
                                        ' both branches. The payer's document number is stripped
                                        ' the same way as the payee's, and its length picks type
                                        ' 01 or 02 further down.
                                        Nr_Codigo_Cliente = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        Nr_Codigo_Cliente = Replace(Nr_Codigo_Cliente, "/", "")
                                        Nr_Codigo_Cliente = Replace(Nr_Codigo_Cliente, "-", "")

                                        ' Area code, or 00 when missing, followed by the phone
                                        ' number without hyphens, or eight zeros when missing. The
                                        ' field is cut or padded to 12 columns when written.
                                        NR_TELEFONE = IIf(Not IsDBNull(.Fields("NR_DDD").Value), .Fields("NR_DDD").Value, "00") & IIf(Not IsDBNull(.Fields("NR_TELEFONE").Value), Replace(.Fields("NR_TELEFONE").Value, "-", ""), "00000000")

                                        ' A non-null billing street selects the billing address
                                        ' parts; otherwise the main address parts are used. The
                                        ' non-null parts are joined with single spaces in the
                                        ' order street, number, letter, complement and district.
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                Ds_EnderecoCobrancaSacado = .Fields("DS_ENDERECO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_BAIRRO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                .Fields("DS_BAIRRO_COBRANCA").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                        Else
                                            Ds_EnderecoCobrancaSacado = String.Empty
                                            If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                Ds_EnderecoCobrancaSacado = .Fields("DS_ENDERECO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("NR_NUMERO").Value
                                            End If
                                            If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_LETRA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_COMPLEMENTO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                Ds_EnderecoCobrancaSacado = Ds_EnderecoCobrancaSacado & " " & .Fields("DS_BAIRRO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                .Fields("DS_BAIRRO").Value.ToString().Trim().RemoveAcentos()
                                            End If
                                        End If
                                        ' Trimmed and cut to 37 characters. It is written
                                        ' left-aligned in 39 columns, so at least two trailing
                                        ' blanks always follow.
                                        Ds_EnderecoCobrancaSacado = Strings.Left(Trim(Ds_EnderecoCobrancaSacado), 37)

                                        ' Billing CEP, city and state are used only when both the
                                        ' billing city and the billing CEP are present; otherwise
                                        ' all three come from the main address. Within the billing
                                        ' case the state still falls back to DS_UF when
                                        ' DS_UF_COBRANCA is null.
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso
                                            Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                                ' The CEP is written as stored after removing
                                                ' hyphens and dots, so 12.345-678 becomes 12345678.
                                                Nr_CepCobrancaSacado = Replace(Trim(.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                            Else
                                                Nr_CepCobrancaSacado = Replace(Trim(.Fields("NR_CEP").Value), "-", "")
                                            End If
                                            Nr_CepCobrancaSacado = Replace(Nr_CepCobrancaSacado, ".", "")
                                            ' The city is cut to 15 characters here and padded
                                            ' back to 15 when written.
                                            Nm_CidadeCobrancaSacado = Strings.Left(Trim(.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)
                                            If Not IsDBNull(.Fields("DS_UF_COBRANCA").Value) Then
                                                Ds_EstadoCobrancaSacado = .Fields("DS_UF_COBRANCA").Value
                                            Else
                                                Ds_EstadoCobrancaSacado = .Fields("DS_UF").Value
                                            End If
                                        Else
                                            Nr_CepCobrancaSacado = Replace(Trim(.Fields("NR_CEP").Value), "-", "")
                                            Nr_CepCobrancaSacado = Replace(Nr_CepCobrancaSacado, ".", "")
                                            Nm_CidadeCobrancaSacado = Strings.Left(Trim(.Fields("DS_CIDADE").Value).RemoveAcentos(),
                                                                            15)
                                            Ds_EstadoCobrancaSacado = .Fields("DS_UF").Value
                                        End If
                                        ' Instruction codes take two columns each. A non-numeric
                                        ' first code becomes 00. The second code is sent only when
                                        ' it is numeric and differs from the first, so two equal
                                        ' codes give the first code followed by 00.
                                        If IsNumeric(Rst.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                            Arquivo.Write(Format(
                                                              CDbl(Rst.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                        Else
                                            Arquivo.Write("00")
                                        End If
                                        If IsNumeric(Rst.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                            If Rst.Fields("CD_PRIMEIRA_INSTRUCAO").Value <> Rst.Fields("CD_SEGUNDA_INSTRUCAO").Value Then
                                                Arquivo.Write(Format(CDbl(Rst.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                            Else
                                                Arquivo.Write("00")
                                            End If
                                        Else
                                            Arquivo.Write("00")
                                        End If
                                        ' Interest amount is balance times the interest rate,
                                        ' formatted with no decimal places, so the value is
                                        ' rounded to a whole number. For example, a balance of 100
                                        ' and a rate of 0.5 give 0000000000050.
                                        Arquivo.Write(Format(.Fields("VL_SALDO").Value * CDbl(Pr_Juros), "0000000000000"))
                                        Arquivo.Write("000000")
                                        Arquivo.Write("0000000000000")
                                        Arquivo.Write("0000000000000")
                                        Arquivo.Write("0000000000000")
                                        If Len(Nr_Codigo_Cliente) = 14 Then
                                            Arquivo.Write("02")
                                        Else
                                            Arquivo.Write("01")
                                        End If
                                        Nr_Codigo_Cliente = Nr_Codigo_Cliente.PadLeft(14, "0")
                                        Arquivo.Write(Nr_Codigo_Cliente)
                                        ' The payer name is cut or padded to exactly 37 columns,
                                        ' in the same way as the branch name in the header.
                                        If Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()) > 37 Then
                                            Arquivo.Write(Mid(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 37))
                                        Else
                                            Arquivo.Write(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos() & Space(37 - Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos())))
                                        End If
                                        Arquivo.Write(Space(3))
                                        Arquivo.Write(String.Format("{0,-39}", Mid(Ds_EnderecoCobrancaSacado, 1, 39)))
                                        Arquivo.Write(String.Format("{0,-12}", Mid((NR_TELEFONE), 1, 12)))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write(Nr_CepCobrancaSacado)
                                        Arquivo.Write(Nm_CidadeCobrancaSacado & Space(15 - Len(Nm_CidadeCobrancaSacado)))
                                        Arquivo.Write(Ds_EstadoCobrancaSacado)

                                        ' This 40-column text holds the guarantor's name when
                                        ' there is one, using the payee-as-guarantor name when
                                        ' X_CEDENTE_AVALISTA is 1. Otherwise it holds the
                                        ' agreement's instruction text, or blanks when that is
                                        ' null.
                                        If IsNumeric(.Fields("CD_AVALISTA").Value) Then
                                            If Rst.Fields("X_CEDENTE_AVALISTA").Value = 1 Then
                                                Arquivo.Write(String.Format("{0,-40}", Mid(.Fields("DS_CEDENTE_AVALISTA").Value, 1, 40)))
                                            Else
                                                Arquivo.Write(String.Format("{0,-40}", Mid(.Fields("DS_AVALISTA").Value, 1, 40)))
                                            End If
                                        Else
                                            If Not IsDBNull(Rst.Fields("DS_INSTRUCOES").Value) Then
                                                Arquivo.Write(String.Format("{0,-40}", Mid(Rst.Fields("DS_INSTRUCOES").Value, 1, 40)))
                                            Else
                                                Arquivo.Write(Space(40))
                                            End If
                                        End If
                                        ' Protest days are written as 2 digits, so values above 99
                                        ' would print more digits.
                                        Arquivo.Write(Format(CDbl(Nr_Dias_Protesto), "00"))
                                        Arquivo.Write(Space(1))
                                        Arquivo.Write(Format(Nr_Documento, "000000"))

                                        ' The 44-character invoice key is appended after the
                                        ' record number, and then the line ends.
                                        Arquivo.Write(CHAVENFE & vbNewLine)
                                        Nr_Documento = Nr_Documento + 1
                                        ' A fine record follows the detail record only when the
                                        ' resolved fine rate is above zero. It takes the next
                                        ' sequence number, which is why the counter increments
                                        ' inside this block as well.
                                        If Pr_Multa > 0 Then

                                            Arquivo.Write("5")      ' fixo 1
                                            Arquivo.Write("99")     ' fixo 2
                                            ' Value mode: the date is the due date plus
                                            ' NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO, and the amount
                                            ' is balance times rate, rounded to 12 integer digits.
                                            If .Fields("X_MOSTRAR_VALOR_MULTA").Value = True Then
                                                Arquivo.Write("1")  ' valor 1
                                                Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value).AddDays(.Fields("NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO").Value), "ddMMyy"))
                                                Arquivo.Write(Format(.Fields("VL_SALDO").Value * CDbl(Pr_Multa), "000000000000"))
                                            Else
                                                ' Percentage mode: the fine starts one day after the
                                                ' due date. The rate is formatted with two decimals,
                                                ' and removing the comma gives 12 digits only where
                                                ' the culture's decimal separator is a comma, for
                                                ' example 2,00 becomes 000000000200.
                                                Arquivo.Write("2")          ' porcentual 2
                                                Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value).AddDays(1), "ddMMyy"))
                                                Arquivo.Write(Replace(Format(CDbl(Pr_Multa), "##########0000000000.00"), ",", ""))
                                            End If

                                            ' Fills the fine record to 400 columns before the
                                            ' 6-digit record number: 1 + 2 + 1 + 6 + 12 + 372 + 6.
                                            Arquivo.Write(Space(372))

                                            Arquivo.Write(Format(Nr_Documento, "000000") & vbNewLine)
                                            Nr_Documento = Nr_Documento + 1
                                        End If
                                        .MoveNext()
                                    Loop
                                    .Close()
                                    Rst_Itens = Nothing
                                End If
                            End With
                            ' Trailer record: 1 + 393 + 6 = 400 columns. Its number is the value
                            ' left after the last increment, which equals the total number of
                            ' records in the file.
                            Arquivo.Write("9")
                            Arquivo.Write(Space(393))
                            Arquivo.Write(Format(Nr_Documento, "000000"))
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                    ' The writer is closed before the database updates, so the file is complete on
                    ' disk before the titles are processed.
                    Arquivo.Close()
                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()
                    ' Advances the stored remittance number by one, matching the value already
                    ' written in the header. This runs only when every earlier step succeeded.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Nr_Convenio)
                    ' Atualiza_Titulos_Gerados runs only after the file is closed and the counter
                    ' has been advanced.
                    Atualiza_Titulos_Gerados()
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' On any exception the writer is closed and both recordsets are released
                    ' through Fechar_Recordset before the error is reported. The counter update is
                    ' skipped when the failure happens before it.
                    Arquivo.Close()
                    Fechar_Recordset(Rst_Itens)
                    Fechar_Recordset(Rst)
                    Call Trata_Erros(ex.Message & vbNewLine &
                                     "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

End Class
