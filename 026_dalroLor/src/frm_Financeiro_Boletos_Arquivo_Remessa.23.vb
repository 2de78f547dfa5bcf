' Builds a fixed-width bank remittance text file for the convenio typed on the form and saves it
' where the user picks. Gera_Arquivo_Itau reads the convenio settings once into one recordset and
' writes a header line. It then walks the title rows staged for the current user, in document and
' parcel order, writing a detail line for each, plus an optional fine line and an optional
' e-mail/guarantor line, and ends with a trailer line. One counter numbers every line in its last
' six columns. Only after the writer is closed does it bump the convenio's remittance number and
' call Atualiza_Titulos_Gerados.
Imports System.IO

Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every line it writes is built from consecutive sw.Write calls of fixed width and ends with a
    ''' six-digit sequence plus vbNewLine. Changing the width of any piece shifts every later
    ''' column, so widths must stay matched. For example, the header adds up to
    ''' 26+4+2+5+1+8+30+18+6+294+6 = 400 characters.
    ''' </summary>
    Private Sub Gera_Arquivo_Itau()

        ' Rst_Boleto holds the single convenio row. Each detail line reads it for agency, account,
        ' portfolio, protest, instruction and default-rate fields.
        Dim Rst_Boleto As New ADODB.Recordset
        Dim Texto_Select As String
        Dim Rst_Arquivo_Remessa As New ADODB.Recordset
        Dim Rst_Dados_Filial As New ADODB.Recordset
        Dim Arq_Remessa As SaveFileDialog = New SaveFileDialog
        ' Starts at 1 so the header is numbered 000001. The detail and extra lines take the values
        ' after it.
        Dim Cont_Linha As Int32 = 1
        ' Var_Juros, Var_Multa, Var_Desconto, Var_Desconto_Dias and Var_Mensagem are reassigned
        ' for every staged row. They take the row's own value when it is above zero, otherwise the
        ' convenio default.
        Dim Var_Juros As String = ""
        Dim Var_Multa As String = ""
        Dim Var_Desconto As String = ""
        Dim Var_Desconto_Dias As String = ""
        Dim Var_Multa_Dias As String = ""
        Dim Var_Mensagem As String = ""
        Dim Var_Endereco As String = ""
        Dim Var_Bairro As String = ""
        Dim Var_CEP As String = ""
        Dim Var_Cidade As String = ""
        Dim Var_UF As String = ""
        Dim Var_Convenio As Int64
        Dim Caminho_Remessa As String
        Dim Var_Numero_Documento As String

        ' The convenio code from the text box is concatenated directly into both SELECTs and into
        ' the final UPDATE.
        Var_Convenio = CLng(txt_Convenio.Text)

        ' The Remessas folder under the application directory is always ensured, even when a
        ' configured folder will be used instead. It serves as the dialog's fallback start folder.
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        Arq_Remessa.Title = "Arquivo Texto"
        Arq_Remessa.FileName = "remessa.txt"
        Arq_Remessa.Filter = "Texto (*.txt) |*.txt"

        ' The stored folder for this convenio is looked up. When it is blank, the dialog opens in
        ' the application's Remessas folder instead.
        Caminho_Remessa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Var_Convenio, "", "")

        If Not Trim(Caminho_Remessa) = "" Then
            If Not System.IO.Directory.Exists(Caminho_Remessa) Then
                System.IO.Directory.CreateDirectory(Caminho_Remessa)
            End If

            Arq_Remessa.InitialDirectory = Caminho_Remessa

        Else
            Arq_Remessa.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If


        ' Nothing is queried or written unless the user confirms the dialog with OK and a
        ' non-blank file name.
        If Arq_Remessa.ShowDialog = Windows.Forms.DialogResult.OK Then

            If Not Trim(Arq_Remessa.FileName) = "" Then

                ' The writer is opened before any query, with append set to False, so an existing
                ' file of that name is overwritten at once. Encoding.ASCII writes '?' for
                ' characters outside ASCII, so text not passed through RemoveAcentos, such as
                ' DS_FILIAL, can come out with '?' in place of accented letters.
                Dim sw As StreamWriter = New StreamWriter(Arq_Remessa.FileName, False, System.Text.Encoding.ASCII)

                Try

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()

                    ' A client-side cursor makes RecordCount a real count rather than -1, which
                    ' the empty check below depends on.
                    With Rst_Boleto
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Texto_Select = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Var_Convenio

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Boleto, Texto_Select)

                    Texto_Select = String.Empty

                    ' When the convenio yields no row, the already-created file is closed and
                    ' deleted, so no empty remittance is left on disk. The method returns before
                    ' the counter update.
                    If Rst_Boleto.RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Rst_Boleto.Close()
                        sw.Close()
                        File.Delete(Arq_Remessa.FileName)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()

                        ' Header line. DS_FILIAL is cut or space-padded to exactly 30 characters.
                        ' The date comes from Busca_DataHora_Servidor(1) rather than the local
                        ' clock.
                        sw.Write("01REMESSA01COBRANCA       ")
                        sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                        sw.Write("00")
                        sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                        sw.Write(Rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)
                        sw.Write(Space(8))
                        If Len(Rst_Boleto.Fields("DS_FILIAL").Value) > 30 Then
                            sw.Write(Mid(Rst_Boleto.Fields("DS_FILIAL").Value, 1, 30))
                        Else
                            sw.Write(Rst_Boleto.Fields("DS_FILIAL").Value & Space(30 - Len(Rst_Boleto.Fields("DS_FILIAL").Value)))
                        End If
                        sw.Write("341" & "BANCO ITAU SA" & "  ")
                        ' Six-digit day-month-year, so the header always keeps its fixed width.
                        sw.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                        sw.Write(Space(294))
                        ' Writes the sequence 000001 and advances the counter to 2 for the first
                        ' detail line.
                        sw.Write("" & Format(Cont_Linha, "000000") & vbNewLine)
                        Cont_Linha += 1

                        With Rst_Arquivo_Remessa
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' Only rows staged in the temporary table under the current user's code
                        ' are exported. The NR_DOCUMENTO, NR_PARCELA ordering fixes the line order
                        ' in the file.
                        Texto_Select = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario & " ORDER BY NR_DOCUMENTO, NR_PARCELA"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Arquivo_Remessa, Texto_Select)

                        Texto_Select = String.Empty

                        ' The company document is taken from the first staged row only and
                        ' stripped of dots, slashes and dashes. With no rows it stays empty, so
                        ' detail lines would write "01" and fourteen zeros.
                        Dim CPF_CNPJ_EMPRESA As String = ""

                        If Not Rst_Arquivo_Remessa.EOF Then
                            CPF_CNPJ_EMPRESA = Replace(Rst_Arquivo_Remessa.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                        End If

                        CPF_CNPJ_EMPRESA = Replace(CPF_CNPJ_EMPRESA, "/", "")

                        CPF_CNPJ_EMPRESA = Replace(CPF_CNPJ_EMPRESA, "-", "")

                        Dim Var_CPFCNPJ_Titulo As String = ""

                        If Rst_Arquivo_Remessa.RecordCount > 0 Then
                            While Not Rst_Arquivo_Remessa.EOF

                                Var_Numero_Documento = Rst_Arquivo_Remessa.Fields("CD_LANCAMENTO").Value.ToString

                                ' Per-row override. A positive entity rate wins, and zero falls
                                ' back to the convenio's rate. The same pattern applies to
                                ' interest, protest days, discount days and discount rate.
                                If CDbl(Rst_Arquivo_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    Var_Multa = Rst_Arquivo_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                Else
                                    Var_Multa = Rst_Boleto.Fields("PR_MULTA_BOLETO").Value
                                End If

                                If CDbl(Rst_Arquivo_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    Var_Juros = Rst_Arquivo_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    Var_Juros = Rst_Boleto.Fields("PR_JUROS_BOLETO").Value
                                End If

                                If CDbl(Rst_Arquivo_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    Var_Mensagem = Rst_Arquivo_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    Var_Mensagem = Rst_Boleto.Fields("NR_DIAS_PROTESTO").Value
                                End If

                                If CDbl(Rst_Arquivo_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    Var_Desconto_Dias = Rst_Arquivo_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                Else
                                    Var_Desconto_Dias = Rst_Boleto.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                End If

                                If CDbl(Rst_Arquivo_Remessa.Fields("PR_DESC_BOLETO").Value) > 0 Then
                                    Var_Desconto = Rst_Arquivo_Remessa.Fields("PR_DESC_BOLETO").Value
                                Else
                                    Var_Desconto = Rst_Boleto.Fields("PR_DESC_BOLETO").Value
                                End If

                                ' A non-numeric discount-days value becomes 0. The discount date
                                ' written later then equals the due date itself.
                                If Not IsNumeric(Var_Desconto_Dias) Then
                                    Var_Desconto_Dias = "0"
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(Rst_Arquivo_Remessa.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                Application.DoEvents()

                                ' Rows flagged for write-off or due-date change get a detail line
                                ' with mostly zero-filled fields. Every other row gets a full
                                ' registration line. Both branches reach column 218 before the
                                ' payer fields, given a two-character occurrence code.
                                If Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                    ' Company document type is "02" for 14 digits and "01" for
                                    ' anything else. The value is then left-padded with zeros to
                                    ' 14, so an 11-digit number gains three leading zeros.
                                    sw.Write("1")
                                    If Len(CPF_CNPJ_EMPRESA) = 14 Then
                                        sw.Write("02")
                                    Else
                                        sw.Write("01")
                                    End If
                                    sw.Write(CPF_CNPJ_EMPRESA.PadLeft(14, "0"))
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                                    sw.Write("00")
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                    sw.Write(Rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)
                                    sw.Write(Space(4))
                                    sw.Write("0000")
                                    sw.Write("  00000000000000" & Space(9))
                                    sw.Write(Format(CDbl(Rst_Arquivo_Remessa.Fields("NR_NOSSO_NUMERO").Value), "00000000"))
                                    sw.Write("0000000000000")
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_CARTEIRA").Value), "000"))
                                    sw.Write(Space(21))
                                    sw.Write(" ")
                                    ' The occurrence code comes from the write-off flag and the
                                    ' convenio code. It is written right after a single blank
                                    ' where the registration branch writes its portfolio letter
                                    ' and protest code.
                                    sw.Write(GetCodigoOcorrencia(Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, Rst_Boleto.Fields("CD_CONVENIO").Value))
                                    sw.Write("0000000000")
                                    ' A new due date is written only for a pure due-date change.
                                    ' When the write-off flag is also "1", six zeros are written
                                    ' instead.
                                    If Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                        sw.Write(Format(CDate(Rst_Arquivo_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                    Else
                                        sw.Write("000000")
                                    End If

                                    ' Amounts are in cents, truncated by Int. A write-off sends
                                    ' the full parcel value and a due-date change sends the
                                    ' balance. A 123.45 balance becomes "0000000012345".
                                    If Rst_Arquivo_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                        sw.Write(Format(Int((Rst_Arquivo_Remessa.Fields("VL_PARCELA").Value) * 100), "0000000000000"))
                                    Else
                                        sw.Write(Format(Int((Rst_Arquivo_Remessa.Fields("VL_SALDO").Value) * 100), "0000000000000"))
                                    End If

                                    sw.Write("000")
                                    sw.Write("00000")
                                    sw.Write("00")
                                    sw.Write(Space(1))
                                    sw.Write("000000")
                                    sw.Write("00")
                                    sw.Write("00")
                                    sw.Write("0000000000000")
                                    sw.Write("000000")
                                    sw.Write("0000000000000")
                                    sw.Write("0000000000000")
                                    sw.Write("0000000000000")

                                Else

                                    sw.Write("1")
                                    If Len(CPF_CNPJ_EMPRESA) = 14 Then
                                        sw.Write("02")
                                    Else
                                        sw.Write("01")
                                    End If
                                    sw.Write(CPF_CNPJ_EMPRESA.PadLeft(14, "0"))
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                                    sw.Write("00")
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                    sw.Write(Rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)
                                    sw.Write(Space(4))
                                    sw.Write("0000")

                                    ' 25-character control field: "CR", the launch code in 7
                                    ' digits, the parcel in 7 digits, then 9 spaces. Launch 58,
                                    ' parcel 2 gives "CR00000580000002" followed by nine blanks.
                                    sw.Write("CR" & Format(CDbl(Rst_Arquivo_Remessa.Fields("CD_LANCAMENTO").Value), "0000000") & Format(CDbl(Rst_Arquivo_Remessa.Fields("NR_PARCELA").Value), "0000000") & Space(9))

                                    sw.Write(Format(CDbl(Rst_Arquivo_Remessa.Fields("NR_NOSSO_NUMERO").Value), "00000000"))
                                    sw.Write("0000000000000")
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("NR_CARTEIRA").Value), "000"))
                                    sw.Write(Space(21))

                                    ' One-letter code chosen by portfolio number: 147 gives E, 150
                                    ' gives U, the listed 35x/36x/45x values give D, and all
                                    ' others give I.
                                    Select Case Rst_Boleto.Fields("NR_CARTEIRA").Value

                                        Case 147
                                            sw.Write("E")

                                        Case 150
                                            sw.Write("U")

                                        Case 352, 354, 358, 359, 364, 365, 458, 459
                                            sw.Write("D")

                                        Case Else
                                            sw.Write("I")
                                    End Select

                                    ' Only an exact "S" in DS_PROTESTAR writes "09". Any other
                                    ' value, including lowercase, writes "01".
                                    If Rst_Boleto.Fields("DS_PROTESTAR").Value = "S" Then
                                        sw.Write("09")
                                    Else
                                        sw.Write("01")
                                    End If
                                    ' Ten characters: the invoice number in 8 digits followed by
                                    ' the parcel in 2. A null invoice counts as 0, so parcel 3
                                    ' without an invoice gives "0000000003".
                                    sw.Write(Format(CDbl(If(IsDBNull(Rst_Arquivo_Remessa.Fields("NUMERO_NOTA").Value), "0", Rst_Arquivo_Remessa.Fields("NUMERO_NOTA").Value)), "00000000") & Format(CDbl(Rst_Arquivo_Remessa.Fields("NR_PARCELA").Value), "00"))
                                    sw.Write(Format(CDate(Rst_Arquivo_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                    sw.Write(Format(Int((Rst_Arquivo_Remessa.Fields("VL_SALDO").Value) * 100), "0000000000000"))
                                    sw.Write("341")
                                    sw.Write("00000")
                                    sw.Write(Format(CDbl(Rst_Boleto.Fields("CD_ESPECIE").Value), "00"))
                                    ' Written as stored with no padding. The line keeps 400
                                    ' columns only if DS_ACEITE is one character.
                                    sw.Write(Rst_Boleto.Fields("DS_ACEITE").Value)
                                    sw.Write(Format(Rst_Arquivo_Remessa.Fields("DT_EMISSAO").Value, "ddMMyy"))
                                    ' Non-numeric instruction codes are written as "00", keeping
                                    ' the two-digit width.
                                    If IsNumeric(Rst_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                        sw.Write(Format(CDbl(Rst_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                    Else
                                        sw.Write("00")
                                    End If
                                    If IsNumeric(Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                        sw.Write(Format(CDbl(Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                    Else
                                        sw.Write("00")
                                    End If
                                    ' Interest is the balance times the rate, written as a
                                    ' 13-digit number without the cents scaling used for VL_SALDO
                                    ' above.
                                    sw.Write(Format(Rst_Arquivo_Remessa.Fields("VL_SALDO").Value * CDbl(Var_Juros), "0000000000000"))
                                    ' Discount limit date is the due date minus the discount days,
                                    ' so 3 days yields the day three days before the due date.
                                    sw.Write(Format(CDate(Rst_Arquivo_Remessa.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(Var_Desconto_Dias) * -1), "ddMMyy"))
                                    sw.Write(Format(Rst_Arquivo_Remessa.Fields("VL_SALDO").Value * CDbl(Var_Desconto), "0000000000000"))
                                    sw.Write("0000000000000")
                                    sw.Write("0000000000000")

                                End If

                                ' Payer document digits only. Like the company number, 14 digits
                                ' is typed "02" and any other length "01", then zero-padded to 14.
                                Var_CPFCNPJ_Titulo = Replace(Rst_Arquivo_Remessa.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")

                                Var_CPFCNPJ_Titulo = Replace(Var_CPFCNPJ_Titulo, "/", "")

                                Var_CPFCNPJ_Titulo = Replace(Var_CPFCNPJ_Titulo, "-", "")

                                Var_Endereco = ""
                                Var_Bairro = ""


                                ' The billing address is used as a whole when DS_ENDERECO_COBRANCA
                                ' is present. Otherwise the main address fields are used. Street,
                                ' number, letter and complement are joined with single spaces.
                                If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        Var_Endereco = Rst_Arquivo_Remessa.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("NR_NUMERO_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_LETRA_COBRANCA").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("DS_LETRA_COBRANCA").Value
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        Var_Bairro = Rst_Arquivo_Remessa.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                    End If

                                Else

                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_ENDERECO").Value) Then
                                        Var_Endereco = Rst_Arquivo_Remessa.Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos()
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("NR_NUMERO").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("NR_NUMERO").Value
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_LETRA").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("DS_LETRA").Value
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_COMPLEMENTO").Value) Then
                                        Var_Endereco = Var_Endereco & " " & Rst_Arquivo_Remessa.Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos()
                                    End If
                                    If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_BAIRRO").Value) Then
                                        Var_Bairro = Rst_Arquivo_Remessa.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos()
                                    End If

                                End If

                                ' Street text is capped at 40 characters, and the format at the
                                ' write pads it back to exactly 40.
                                Var_Endereco = Strings.Left(Trim(Var_Endereco), 40)

                                ' Billing CEP, city and UF are used only when both billing city
                                ' and billing CEP are non-null. Otherwise the main CEP, city and
                                ' UF are used. City is cut to 15 characters.
                                If Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rst_Arquivo_Remessa.Fields("NR_CEP_COBRANCA").Value) Then
                                    Var_CEP = Replace(Trim(Rst_Arquivo_Remessa.Fields("NR_CEP_COBRANCA").Value), "-", "")

                                    Var_CEP = Replace(Var_CEP, ".", "")

                                    Var_Cidade = Strings.Left(Trim(Rst_Arquivo_Remessa.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)

                                    Var_UF = Rst_Arquivo_Remessa.Fields("DS_UF_COBRANCA").Value
                                Else
                                    Var_CEP = Replace(Trim(Rst_Arquivo_Remessa.Fields("NR_CEP").Value), "-", "")

                                    Var_CEP = Replace(Var_CEP, ".", "")

                                    Var_Cidade = Strings.Left(Trim(Rst_Arquivo_Remessa.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)

                                    Var_UF = Rst_Arquivo_Remessa.Fields("DS_UF").Value
                                End If

                                ' The payer-type decision uses the stripped length before padding,
                                ' so the padded value always counts 14 characters.
                                If Len(Var_CPFCNPJ_Titulo) = 14 Then
                                    sw.Write("02")
                                Else
                                    sw.Write("01")
                                End If
                                Var_CPFCNPJ_Titulo = Var_CPFCNPJ_Titulo.PadLeft(14, "0")

                                sw.Write(Var_CPFCNPJ_Titulo)

                                ' The payer name is accent-stripped and fitted to exactly 30
                                ' characters, by truncation or by trailing spaces.
                                If Len(Rst_Arquivo_Remessa.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()) > 30 Then
                                    sw.Write(Mid(Rst_Arquivo_Remessa.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 30))
                                Else
                                    sw.Write(Rst_Arquivo_Remessa.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos() & Space(30 - Len(Rst_Arquivo_Remessa.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos())))

                                End If
                                sw.Write(Space(10))
                                sw.Write(String.Format("{0,-40}", Mid(Var_Endereco, 1, 40)))
                                sw.Write(String.Format("{0,-12}", Mid(Var_Bairro, 1, 12)))
                                ' CEP and UF are written without padding. The line stays at 400
                                ' columns only when they come out as 8 and 2 characters.
                                sw.Write(Var_CEP)
                                sw.Write(Var_Cidade & Space(15 - Len(Var_Cidade)))
                                sw.Write(Var_UF)

                                ' Fills a 30-character field. Second-instruction codes 93 or 94
                                ' write the instruction text in every case. Otherwise the
                                ' guarantor name is used when CD_AVALISTA is numeric, and spaces
                                ' are written when it is not.
                                If IsNumeric(Rst_Arquivo_Remessa.Fields("CD_AVALISTA").Value) Then
                                    If IsNumeric(Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                        Select Case Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value
                                            Case 93, 94
                                                sw.Write(String.Format("{0,-30}", Mid(Rst_Boleto.Fields("DS_SEGUNDA_INSTRUCAO").Value, 1, 30)))
                                            Case Else
                                                sw.Write(String.Format("{0,-30}", Mid(Rst_Arquivo_Remessa.Fields("DS_AVALISTA").Value, 1, 30)))
                                        End Select
                                    Else
                                        sw.Write(String.Format("{0,-30}", Mid(Rst_Arquivo_Remessa.Fields("DS_AVALISTA").Value, 1, 30)))
                                    End If
                                Else
                                    If IsNumeric(Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                        Select Case Rst_Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value
                                            Case 93, 94
                                                sw.Write(String.Format("{0,-30}", Mid(Rst_Boleto.Fields("DS_SEGUNDA_INSTRUCAO").Value, 1, 30)))
                                            Case Else
                                                sw.Write(Space(30))
                                        End Select
                                    Else
                                        sw.Write(Space(30))
                                    End If

                                End If
                                sw.Write(Space(4))
                                sw.Write(Format(CDate(Rst_Arquivo_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                ' Var_Mensagem carries the protest-day count chosen earlier,
                                ' written as two digits. A value of 5 gives "05".
                                sw.Write(Format(CDbl(Var_Mensagem), "00"))
                                sw.Write(Space(1))
                                ' The detail line takes the current counter. The first detail
                                ' after the header is 000002.
                                sw.Write("" & Format(Cont_Linha, "000000") & vbNewLine)

                                ' A line starting with "2" is added only when the chosen fine rate
                                ' is positive. It takes the next sequence number.
                                If CDbl(Var_Multa) > 0 Then

                                    sw.Write("2")
                                    sw.Write(ObterCodigoMulta())
                                    sw.Write(ObterVencimentoMulta(CDate(Rst_Arquivo_Remessa.Fields("DT_VENCIMENTO").Value)))

                                    Dim multaStr As String = ""

                                    ' With code 2, the rate itself is sent in hundredths: 2.5
                                    ' becomes 250. Otherwise the parcel value times the rate is
                                    ' truncated, so a 100.00 parcel at 2 gives 200.
                                    If ObterCodigoMulta() = 2 Then
                                        multaStr = Format(Int(CDbl(Var_Multa) * 100), "0000000000000")
                                    Else
                                        multaStr = Format(Int((Rst_Arquivo_Remessa.Fields("VL_PARCELA").Value) * Var_Multa), "0000000000000")
                                    End If

                                    sw.Write(multaStr)
                                    ' 371 blanks pad the line so the sequence lands in the last
                                    ' six columns.
                                    sw.Write(String.Empty.PadLeft(371, " "c))
                                    Cont_Linha = Cont_Linha + 1
                                    sw.Write("" & Format(Cont_Linha, "000000") & vbNewLine)

                                End If

                                ' A line starting with "5" is written when the bank issues the
                                ' slip and the row has an e-mail, or whenever the convenio has a
                                ' guarantor code.
                                If (CBool(Rst_Boleto.Fields("X_BANCO_EMITE_BOLETO").Value) AndAlso Not IsDBNull(Rst_Arquivo_Remessa.Fields("DS_EMAIL").Value)) OrElse Not IsDBNull(Rst_Boleto.Fields("CD_CEDENTE_AVALISTA").Value) Then

                                    sw.Write("5")

                                    sw.Write(nMivorio.Tools.Utilidades.Preencher(Rst_Arquivo_Remessa.Fields("DS_EMAIL").Value, 120, True, True))

                                    If Not IsDBNull(Rst_Boleto.Fields("CD_CEDENTE_AVALISTA").Value) Then

                                        ' Guarantor data is read through _entidadeRepositorio. The
                                        ' document type is "01" for 11 digits, "02" for 14 and
                                        ' "00" otherwise. Street, number and complement are joined
                                        ' without separators before being fitted to 40 characters.
                                        Dim entidade As Entidades.Entidade = _entidadeRepositorio.ObterEntidade(Rst_Boleto.Fields("CD_CEDENTE_AVALISTA").Value)
                                        Dim cidade As Entidades.Cidade = _entidadeRepositorio.ObterCidade(entidade.CodigoCidade)

                                        sw.Write(If(entidade.NumeroCPFCNPJSemFormatacao.Length = 11, "01", If(entidade.NumeroCPFCNPJSemFormatacao.Length = 14, "02", "00")))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(entidade.NumeroCPFCNPJSemFormatacao, 14, False, False))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(String.Format("{0}{1}{2}", entidade.Endereco.RemoveAcentos(), If(entidade.NumeroEndereco.HasValue, entidade.NumeroEndereco.Value.ToString(), ""), entidade.DescricaoComplemento.RemoveAcentos()), 40, True, True))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(entidade.Bairro.RemoveAcentos(), 12, True, True))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(entidade.CEP.RemoveAcentos().Replace("-", ""), 8, False, False))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(cidade.Descricao.RemoveAcentos(), 15, True, True))
                                        sw.Write(nMivorio.Tools.Utilidades.Preencher(cidade.UF.RemoveAcentos(), 2, True, True))

                                    Else

                                        ' With no guarantor, the same widths are filled with zeros
                                        ' for numeric fields and blanks for text fields, so the
                                        ' line still adds up to 1+120+2+14+40+12+8+15+2+180+6 =
                                        ' 400.
                                        sw.Write("00")
                                        sw.Write("".PadLeft(14, "0"))
                                        sw.Write(Space(40))
                                        sw.Write(Space(12))
                                        sw.Write("".PadLeft(8, "0"))
                                        sw.Write(Space(15))
                                        sw.Write(Space(2))

                                    End If

                                    sw.Write(Space(180))

                                    Cont_Linha = Cont_Linha + 1

                                    sw.Write("" & Format(Cont_Linha, "000000") & vbNewLine)

                                End If

                                ' Advances past the last line written for this row. With a detail,
                                ' a fine line and a "5" line, the next detail gets a number three
                                ' higher than the previous one.
                                Cont_Linha = Cont_Linha + 1

                                Rst_Arquivo_Remessa.MoveNext()

                            End While

                            ' The recordset is closed only when it had rows. An empty result is
                            ' just released by the assignment below.
                            Rst_Arquivo_Remessa.Close()
                            Rst_Arquivo_Remessa = Nothing

                        End If

                        Rst_Arquivo_Remessa = Nothing

                        ' The trailer takes the counter as it stands after the loop's final
                        ' increment. With no staged rows it is numbered 000002, right after the
                        ' header.
                        sw.Write("9")
                        sw.Write(Space(393))
                        sw.Write("" & Format(Cont_Linha, "000000") & vbNewLine)

                    End If

                    ' The convenio recordset and the writer are closed before the database is
                    ' touched, so the file is complete on disk when the counter changes.
                    Rst_Boleto.Close()
                    Rst_Boleto = Nothing

                    sw.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' Increments the convenio's remittance counter in place. This runs only on the
                    ' success path, after the file is written.
                    With CnBanco
                        .Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Var_Convenio)
                    End With

                    ' Runs after the counter update and before the success message. An exception
                    ' in either step goes to the handler below.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception

                    ' On failure the writer and both recordsets are closed and the error is
                    ' reported through Trata_Erros. The counter update and
                    ' Atualiza_Titulos_Gerados are skipped, and the written file is not deleted
                    ' here.
                    sw.Close()
                    Fechar_Recordset(Rst_Arquivo_Remessa)
                    Fechar_Recordset(Rst_Boleto)

                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

                End Try

            End If
        End If
    End Sub

End Class
