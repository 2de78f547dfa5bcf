' Builds a fixed-width bank remittance text file for one convênio: one header line, one detail
' line per row staged for the current user, and a trailer. Gera_Arquivo_Sicoob reads the convênio
' row once into rst_Select and keeps it open while walking rst_Conta, so each staged row can fall
' back to convênio defaults. A running counter, Seq, numbers every line in its last six columns.
' Nosso número check digits come from jalneMex.Boleto, which is built from a Conexao holding the
' main form's connection and session state. The remittance counter NR_REMESSA is raised and
' Atualiza_Titulos_Gerados is called only after the file has been written and closed without an
' exception.
Imports Mivorio.Empresarial
Imports ADODB
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports nMivorio.Tools.MetodosExtensao
Imports System.IO
Imports System.Text

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Gerar Arquivo Sicoob"
    ''' <summary>
    ''' Takes the convênio from txt_Convenio and the user from Codigo_Usuario. The rows in
    ''' SRE_TMP_FINANCEIRO_BOLETOS_REMESSA for that user must already exist, because this method
    ''' only reads them. It returns nothing and reports its outcome through MsgBox and
    ''' frm_Principal.st_Status.
    ''' </summary>
    Private Sub Gera_Arquivo_Sicoob()

        Dim rst_Select As New Recordset
        Dim comandoSQL As String
        Dim rst_Conta As New Recordset
        Dim rst_DP As New Recordset

        Dim SaveFileDialog1 As New SaveFileDialog()
        ' Each line is written with the current Seq, which is then incremented. With 3 staged rows
        ' the header gets 000001, the details get 000002 to 000004 and the trailer gets 000005.
        Dim Seq As Integer = 1
        ' Juros, Multa and Protesto are declared outside the loop and reassigned for every staged
        ' row. Endereco and Bairro are reset at the top of each payer block. Cep, Cidade and UF
        ' are reassigned in both branches of their test.
        Dim Juros As String = ""
        Dim Multa As String = ""
        Dim Protesto As String = ""
        Dim Endereco As String = ""
        Dim Bairro As String = ""
        Dim Cep As String = ""
        Dim Cidade As String = ""
        Dim UF As String = ""
        ' The text box value is converted implicitly. Non-numeric text throws here, before the
        ' Try, so that error does not reach Trata_Erros. The number is concatenated directly into
        ' the SELECT and UPDATE statements.
        Dim Convenio As Long = txt_Convenio.Text
        ' Stays "0" when neither correspondent field is set, and later becomes "000".
        Dim CodigoAgencia As String = "0"
        Dim EmiteBoleto As Boolean = False
        ' Copies the main form's user, period, connections, database credentials and UI handles,
        ' so the Boleto object works against the same session. In this method only its CN_DV
        ' function is used.
        Dim BoletoBancoConta As New jalneMex.Conexao

        With BoletoBancoConta
            .Ds_Usuario = frm_Principal.st_Usuario.Text
            .Ds_Periodo = frm_Principal.st_Periodo.Text
            .Ds_UF = frm_Principal.st_UF.Text
            .st_Status_Principal = frm_Principal.st_Status
            .Tag_Exportacao = ""
            .frm_Pai_Principal = frm_Principal
            .CnBanco_Principal = CnBanco
            .CnBanco_Log_Principal = CnBanco_Log
            .X_Database_Log_Principal = X_Database_Log
            .Codigo_Empresa_Principal = Codigo_Empresa
            .Codigo_Filial_Principal = Codigo_Filial
            .Codigo_Usuario_Principal = Codigo_Usuario
            .ErrorProvider_Principal = frm_Principal.ErrorProvider
            .img_Menus_Principal = frm_Principal.img_Menus
            .sta_Menu_Principal = frm_Principal.sta_Menu
            .Loading_Principal = frm_Principal.Loading
            .User_DB_Principal = User_DB
            .Senha_DB_Principal = Senha_DB
            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            .frm_Chamou_Principal = frm_Chamou
        End With

        Dim objBoleto As New jalneMex.Boleto(BoletoBancoConta)

        ' The Remessas folder under the executable's directory is created up front, so the
        ' fallback InitialDirectory always exists.
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        SaveFileDialog1.Title = "Arquivo Texto"
        SaveFileDialog1.FileName = "remessa.txt"
        SaveFileDialog1.Filter = "Texto (*.txt) |*.txt"

        ' Looks up DS_CAMINHO_REMESSA in the convênio table. A blank or whitespace-only value
        ' falls back to the Remessas folder. A configured path that does not exist yet is created
        ' before the dialog opens.
        Dim X_Caminho As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio, "", "")
        If Trim(X_Caminho) <> "" Then
            If Not System.IO.Directory.Exists(X_Caminho) Then
                System.IO.Directory.CreateDirectory(X_Caminho)
            End If
            SaveFileDialog1.InitialDirectory = X_Caminho
        Else
            SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' If the user cancels, no file is created and the database is not touched.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            If Not Trim(SaveFileDialog1.FileName) = "" Then
                ' Append is False, so an existing file with the chosen name is overwritten. Code
                ' page 1252 writes one byte per character, so the Ç in the header and any
                ' remaining accents take one column each.
                Dim X_Arquivo As New IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.GetEncoding(1252))

                Try
                    ' DoEvents lets the status label repaint before the query blocks the UI
                    ' thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Windows.Forms.Application.DoEvents()

                    With rst_Select
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only the current, first record of this result is ever read, so the code
                        ' expects one row per convênio.
                        comandoSQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Convenio
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Select, comandoSQL)
                        comandoSQL = String.Empty

                        ' The writer is closed before File.Delete because its open handle would
                        ' block the deletion. This leaves no empty remessa behind, and Exit Sub
                        ' skips the NR_REMESSA update.
                        If .RecordCount = 0 Then
                            MsgBox("Nenhum Boleto à Gerar.", vbExclamation, My.Application.Info.Title)
                            X_Arquivo.Close()
                            .Close()
                            File.Delete(SaveFileDialog1.FileName)
                            Exit Sub
                        Else
                            ' This flag later picks "1" or "2" at each place a detail line records
                            ' who emits the boleto.
                            EmiteBoleto = .Fields("X_BANCO_EMITE_BOLETO").Value

                            frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                            Windows.Forms.Application.DoEvents()

                            ' This literal is 26 characters. The header totals 400 columns: 26 +
                            ' agency 4 + agency DV 1 + convênio 8 + convênio DV 1 + 6 + company
                            ' name 30 + 18 + date 6 + remittance 7 + 287 spaces + Seq 6. That
                            ' holds only if NR_AGENCIA_DV is a single character.
                            X_Arquivo.Write("01REMESSA01COBRANÇA       ")
                            X_Arquivo.Write(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000"))
                            X_Arquivo.Write(.Fields("NR_AGENCIA_DV").Value)
                            ' The convênio is split into a body and its final character. For
                            ' example, "1234567" gives Mid "123456", formatted as "00123456", and
                            ' "7" is written on the next line as the digit after it.
                            X_Arquivo.Write(Format(CDbl(Mid(.Fields("NR_CONVENIO").Value, 1, Len(.Fields("NR_CONVENIO").Value.ToString) - 1)), "00000000"))
                            X_Arquivo.Write(Strings.Right(.Fields("NR_CONVENIO").Value.ToString, 1))
                            X_Arquivo.Write(Strings.Space(6))

                            ' Cuts or right-pads DS_FILIAL to exactly 30 columns.
                            If Len(.Fields("DS_FILIAL").Value) > 30 Then
                                X_Arquivo.Write(Strings.Mid(.Fields("DS_FILIAL").Value, 1, 30))
                            Else
                                X_Arquivo.Write(.Fields("DS_FILIAL").Value & Strings.Space(30 - Len(.Fields("DS_FILIAL").Value)))
                            End If

                            ' {0,-18} left-justifies the constant and pads it with spaces to 18
                            ' columns.
                            X_Arquivo.Write(String.Format("{0,-18}", "756BANCOOBCED"))
                            ' The date comes from the server through Busca_DataHora_Servidor, not
                            ' from the local clock.
                            X_Arquivo.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                            ' The header carries the next remittance number. For example, a stored
                            ' NR_REMESSA of 41 is written as "0000042", and the UPDATE after a
                            ' successful run stores 42.
                            X_Arquivo.Write(Format(CDbl(.Fields("NR_REMESSA").Value) + 1, "0000000"))
                            X_Arquivo.Write(Strings.Space(287))
                            X_Arquivo.Write(Format(Seq, "000000") & ControlChars.NewLine)

                            ' The prefix takes precedence over the correspondent bank number. If
                            ' both are null, the default "0" remains.
                            If Not IsDBNull(.Fields("NR_PREFIXO_BANCO_CORRESPONDENTE").Value) Then
                                CodigoAgencia = .Fields("NR_PREFIXO_BANCO_CORRESPONDENTE").Value
                            ElseIf Not IsDBNull(.Fields("NR_BANCO_CORRESPONDENTE").Value) Then
                                CodigoAgencia = .Fields("NR_BANCO_CORRESPONDENTE").Value
                            End If

                            ' For example, "12" becomes "012". A non-numeric value makes CDbl
                            ' throw, and the Catch handles it.
                            CodigoAgencia = Format(CDbl(CodigoAgencia), "000")

                            Seq += 1 '// Soma + 1

                            ' Inside this With block, .Fields and rst_Conta.Fields both read the
                            ' current staged row. rst_Select is named explicitly and stays on its
                            ' single convênio row throughout the loop.
                            With rst_Conta
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Filtering by CD_USUARIO keeps the rows staged by different users
                                ' apart.
                                comandoSQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, comandoSQL)
                                comandoSQL = String.Empty

                                ' With no staged row the company document is left empty.
                                ' Dots, slashes and dashes are removed, e.g.
                                ' "12.345.678/0001-99" becomes 14 digits, which selects "02"
                                ' below.
                                Dim NR_CPFCNPJ_EMPRESA_BANCO As String = If(.RecordCount > 0, Replace(.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", ""), "")
                                NR_CPFCNPJ_EMPRESA_BANCO = Replace(NR_CPFCNPJ_EMPRESA_BANCO, "/", "")
                                NR_CPFCNPJ_EMPRESA_BANCO = Replace(NR_CPFCNPJ_EMPRESA_BANCO, "-", "")

                                ' Rebuilt for every staged row from NR_CPFCNPJ_CLIENTE before the
                                ' payer block.
                                Dim NR_CPFCNPJ_CLIENTE_BANCO As String = ""
                                ' Fine, interest, protest and discount days are resolved from
                                ' each staged row inside the loop. An
                                ' entity value above zero wins; zero or less falls back to the
                                ' convênio default.
                                If .RecordCount > 0 Then
                                    ' Each pass writes exactly one line, ending with Seq and a
                                    ' newline, and then advances the recordset.
                                    While Not .EOF
                                        '// Pega os valores da entidade, se existirem.
                                        If CDbl(rst_Conta.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                            Multa = rst_Conta.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                        Else
                                            Multa = rst_Select.Fields("PR_MULTA_BOLETO").Value
                                        End If

                                        If CDbl(rst_Conta.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                            Juros = rst_Conta.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                        Else
                                            Juros = rst_Select.Fields("PR_JUROS_BOLETO").Value
                                        End If

                                        If CDbl(rst_Conta.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                            Protesto = rst_Conta.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                        Else
                                            Protesto = rst_Select.Fields("NR_DIAS_PROTESTO").Value
                                        End If

                                        Dim Dia_Desconto As String = ""
                                        If CDbl(rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                            Dia_Desconto = rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        Else
                                            Dia_Desconto = rst_Select.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                        End If

                                        ' Each staged row becomes one 400-column detail line. Rows
                                        ' flagged for baixa or due-date change take the first branch
                                        ' and all others the second. Both branches must write the same
                                        ' total width before the shared payer block below.
                                        '//Segmento P - Detalhe

                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            ' Both branches open with "1" and the company document
                                            ' type. Any document that is not exactly 14
                                            ' characters, including an empty one, gets "01" and is
                                            ' then zero-padded to 14.
                                            X_Arquivo.Write("1")

                                            If Len(NR_CPFCNPJ_EMPRESA_BANCO) = 14 Then
                                                X_Arquivo.Write("02")
                                            Else
                                                X_Arquivo.Write("01")
                                            End If

                                            ' PadLeft only pads, so a cleaned document longer than
                                            ' 14 characters widens the line.
                                            X_Arquivo.Write(NR_CPFCNPJ_EMPRESA_BANCO.PadLeft(14, "0"))
                                            ' The agency, agency DV and account number are
                                            ' formatted to 4, 1 and 8 digits. The account DV is
                                            ' written exactly as stored.
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA").Value), "0000"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA_DV").Value), "0"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_CONTACORRENTE").Value), "00000000"))
                                            X_Arquivo.Write(rst_Select.Fields("NR_CONTACORRENTE_DV").Value)
                                            X_Arquivo.Write("000000")
                                            ' This block is 25 columns: 2 spaces, 12 zeros and 11
                                            ' spaces. That matches the "CR" block in the normal
                                            ' branch, so the later columns line up in both kinds
                                            ' of line.
                                            X_Arquivo.Write("  000000000000" & Strings.Space(11))

                                            ' With X_GERANOSSONUMERO set, the field is an
                                            ' 11-character number plus one check character.
                                            ' Otherwise it is 12 zeros. Both give 12 columns only
                                            ' if CN_DV returns a single character.
                                            If rst_Select.Fields("X_GERANOSSONUMERO").Value = True Then
                                                'estrutura:  aagecont0nosso00000000  60301

                                                If IsNumeric(.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                                    ' The 11 characters are the two-digit emission year,
                                                    ' the 3-digit CodigoAgencia and a 6-digit nosso
                                                    ' número. For example, agency "012" and nosso número
                                                    ' 345 give yy + "012" + "000345".
                                                    X_Arquivo.Write(Format(CDate(.Fields("DT_EMISSAO").Value), "yy") _
                                                                    & CodigoAgencia _
                                                                    & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000"))
                                                    ' The CN_DV input is the 2-digit carteira plus a
                                                    ' 9-digit nosso número, 11 digits in all. For
                                                    ' example, carteira 9 and nosso número 345 give
                                                    ' "09000000345".
                                                    X_Arquivo.Write(objBoleto.CN_DV(Format(CDbl(rst_Select.Fields("NR_CARTEIRA").Value), "00") & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000000"), "237", False, 7))
                                                Else
                                                    X_Arquivo.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))
                                                    ' The CN_DV input here is agency 4 digits, convênio
                                                    ' 10 digits and nosso número 7 digits, 21 digits in
                                                    ' all. All three values come from the staged row,
                                                    ' not from rst_Select.
                                                    X_Arquivo.Write(objBoleto.CN_DV(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000") _
                                                                          & Format(CDbl(.Fields("NR_CONVENIO").Value), "0000000000") _
                                                                          & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "0000000"), "756", False, 4))
                                                End If

                                            Else
                                                X_Arquivo.Write("000000000000") '// Numero do Titulo Dado pelo Cedente
                                            End If

                                            ' NR_PARCELA is formatted directly, without CDbl, so
                                            ' it must already be numeric.
                                            X_Arquivo.Write(Format(rst_Conta.Fields("NR_PARCELA").Value, "00"))

                                            X_Arquivo.Write("00")
                                            X_Arquivo.Write(Strings.Space(3))
                                            X_Arquivo.Write(Strings.Space(1))
                                            X_Arquivo.Write("000") '/// Código de instrução
                                            X_Arquivo.Write("000") '/// Código de Devolução
                                            X_Arquivo.Write("0")

                                            ' Computed once and reused as the carteira field
                                            ' further down this line.
                                            Dim CodigoCarteiraRemessa As String = Format(CDbl(rst_Select.Fields("NR_CARTEIRA").Value), "00")

                                            ' For carteira "03", the contract is split into a body
                                            ' and its last character. For example, "12345" gives
                                            ' "01234" and "5". A null or empty contract leaves
                                            ' "00000" and "0". PadLeft does not truncate, so a
                                            ' contract longer than six characters widens the line.
                                            If CodigoCarteiraRemessa = "03" Then
                                                Dim Codigo_Web As String = "00000"
                                                Dim Verificador_Web As String = "0"

                                                If Not IsDBNull(rst_Select.Fields("NR_CONTRATO_CAUCAO").Value) _
                                                   AndAlso rst_Select.Fields("NR_CONTRATO_CAUCAO").Value <> "" Then

                                                    Dim Contrato_WEB As String = rst_Select.Fields("NR_CONTRATO_CAUCAO").Value
                                                    ' A one-character contract leaves an empty body,
                                                    ' which pads to "00000".
                                                    Codigo_Web = Strings.Left(Contrato_WEB, Contrato_WEB.Length - 1).PadLeft(5, "0")
                                                    Verificador_Web = Contrato_WEB.Last

                                                End If

                                                X_Arquivo.Write(Codigo_Web)
                                                X_Arquivo.Write(Verificador_Web)

                                            Else
                                                X_Arquivo.Write("00000")
                                                X_Arquivo.Write("0")
                                            End If

                                            X_Arquivo.Write("000000")

                                            X_Arquivo.Write(Strings.Space(4))

                                            ' "1" when X_BANCO_EMITE_BOLETO is true, otherwise
                                            ' "2".
                                            If EmiteBoleto Then
                                                X_Arquivo.Write("1")
                                            Else
                                                X_Arquivo.Write("2")
                                            End If

                                            X_Arquivo.Write(CodigoCarteiraRemessa)

                                            ' The occurrence code depends on the row's baixa flag
                                            ' and the convênio number read from the staged row.
                                            X_Arquivo.Write(GetCodigoOcorrencia(rst_Conta.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rst_Conta.Fields("NR_CONVENIO").Value))
                                            X_Arquivo.Write("0000000000") '// Numero do Titulo Dado pelo Cedente
                                            ' A due date is sent only for a due-date change
                                            ' without baixa. Baixa rows, including rows with both
                                            ' flags set, send "000000".
                                            If rst_Conta.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso rst_Conta.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                X_Arquivo.Write(Format(CDate(rst_Conta.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            Else
                                                X_Arquivo.Write("000000")
                                            End If

                                            ' Baixa sends the full installment value and a
                                            ' due-date change sends the open balance. Int drops
                                            ' fractions of a cent, so 1234.56 becomes 123456,
                                            ' written as "0000000123456".
                                            If rst_Conta.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                X_Arquivo.Write(Format(Int(rst_Conta.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                            Else

                                                X_Arquivo.Write(Format(Int(rst_Conta.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                            End If

                                            X_Arquivo.Write("000")
                                            X_Arquivo.Write("0000")
                                            X_Arquivo.Write("0")
                                            X_Arquivo.Write("00")
                                            X_Arquivo.Write(" ")
                                            X_Arquivo.Write("000000")
                                            X_Arquivo.Write("00")
                                            X_Arquivo.Write("00")
                                            X_Arquivo.Write("000000")
                                            X_Arquivo.Write("000000")

                                            ' The same EmiteBoleto marker is repeated at this
                                            ' position of the line.
                                            If EmiteBoleto Then
                                                X_Arquivo.Write("1")
                                            Else
                                                X_Arquivo.Write("2")
                                            End If

                                            'Campos referentes ao Desconto caso exista...
                                            Dim X_Data_Vencimento As Date
                                            Dim X_Dias_Desconto_Entidade As Integer
                                            Dim X_Dias_Desconto_Conta_Corrente

                                            ' X_Dias_Desconto_Conta_Corrente has no type, so it
                                            ' holds whatever the field returns. It is compared
                                            ' with zero below.
                                            X_Data_Vencimento = rst_Conta.Fields("DT_VENCIMENTO").Value
                                            X_Dias_Desconto_Entidade = rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value
                                            X_Dias_Desconto_Conta_Corrente = rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO").Value

                                            ' An entity discount percentage above zero takes
                                            ' precedence over the account's percentage. The
                                            ' discount date is the due date minus the entity's
                                            ' days, for example 5 days before it. With zero or
                                            ' negative days, the due date itself is used.
                                            If rst_Conta.Fields("PR_DESC_BOLETO_ENTIDADE").Value > 0 Then
                                                'Neste caso deve subtrair (-) no vencimento...
                                                If X_Dias_Desconto_Entidade > 0 Then
                                                    Dim X_Data_Emissao_Desconto_Entidade As New DateTime
                                                    X_Data_Emissao_Desconto_Entidade = X_Data_Vencimento.AddDays(X_Dias_Desconto_Entidade * -1)
                                                    'Neste caso deve subtrair (-) no vencimento...
                                                    X_Arquivo.Write(Format(X_Data_Emissao_Desconto_Entidade, "ddMMyy"))
                                                Else
                                                    X_Arquivo.Write(Format(X_Data_Vencimento, "ddMMyy"))
                                                End If
                                                ' As in the normal-entry branch, the amount is
                                                ' VL_PARCELA × rate / 100.
                                                X_Arquivo.Write(Replace(Format(CDbl(rst_Conta.Fields("VL_PARCELA").Value * (rst_Conta.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100)), "00000000000.00"), ",", ""))
                                            Else
                                                If rst_Conta.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value > 0 Then
                                                    If X_Dias_Desconto_Conta_Corrente > 0 Then
                                                        Dim X_Data_Emissao_Desconto_Conta_Corrente As New DateTime
                                                        X_Data_Emissao_Desconto_Conta_Corrente = X_Data_Vencimento.AddDays(X_Dias_Desconto_Conta_Corrente * -1)
                                                        X_Arquivo.Write(Format(X_Data_Emissao_Desconto_Conta_Corrente, "ddMMyy"))
                                                    Else
                                                        X_Arquivo.Write(Format(X_Data_Vencimento, "ddMMyy"))
                                                    End If
                                                    X_Arquivo.Write(Replace(Format(CDbl(rst_Conta.Fields("VL_PARCELA").Value * (rst_Conta.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100)), "00000000000.00"), ",", ""))
                                                Else
                                                    ' With no discount at either level, a zero date and
                                                    ' a zero amount keep the same 19 columns.
                                                    X_Arquivo.Write("000000")
                                                    X_Arquivo.Write("0000000000000")
                                                End If
                                            End If

                                            ' This branch writes "0" at this position, and the
                                            ' normal branch writes "9".
                                            X_Arquivo.Write("0")
                                            X_Arquivo.Write("000000000000")
                                            X_Arquivo.Write("0000000000000")
                                        Else

                                            ' Normal entry: the line repeats the company and
                                            ' account block of the other branch but carries the
                                            ' real title data.
                                            X_Arquivo.Write("1")

                                            If Len(NR_CPFCNPJ_EMPRESA_BANCO) = 14 Then
                                                X_Arquivo.Write("02")
                                            Else
                                                X_Arquivo.Write("01")
                                            End If

                                            X_Arquivo.Write(NR_CPFCNPJ_EMPRESA_BANCO.PadLeft(14, "0"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA").Value), "0000"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA_DV").Value), "0"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_CONTACORRENTE").Value), "00000000"))
                                            X_Arquivo.Write(rst_Select.Fields("NR_CONTACORRENTE_DV").Value)
                                            X_Arquivo.Write("000000")
                                            ' For example, CD_LANCAMENTO 4521 and parcel 3 give
                                            ' "CR004521000003" followed by 11 spaces, 25 columns
                                            ' in all.
                                            X_Arquivo.Write("CR" _
                                                            & Format(CDbl(.Fields("CD_LANCAMENTO").Value), "000000") _
                                                            & Format(CDbl(.Fields("NR_PARCELA").Value), "000000") _
                                                            & Strings.Space(11))

                                            ' The nosso número is built exactly as in the baixa
                                            ' branch, so both kinds of line encode it the same
                                            ' way.
                                            If rst_Select.Fields("X_GERANOSSONUMERO").Value = True Then
                                                'estrutura:  aagecont0nosso00000000  60301

                                                If IsNumeric(.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                                    X_Arquivo.Write(Format(CDate(.Fields("DT_EMISSAO").Value), "yy") _
                                                                    & CodigoAgencia _
                                                                    & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000"))
                                                    X_Arquivo.Write(objBoleto.CN_DV(Format(CDbl(rst_Select.Fields("NR_CARTEIRA").Value), "00") _
                                                                          & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000000"), "237", False, 7))
                                                Else
                                                    X_Arquivo.Write(Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))
                                                    X_Arquivo.Write(objBoleto.CN_DV(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000") _
                                                                          & Format(CDbl(.Fields("NR_CONVENIO").Value), "0000000000") _
                                                                          & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "0000000"), "756", False, 4))
                                                End If

                                            Else

                                                X_Arquivo.Write("000000000000")

                                            End If

                                            X_Arquivo.Write(Format(rst_Conta.Fields("NR_PARCELA").Value, "00"))
                                            X_Arquivo.Write("00")
                                            X_Arquivo.Write(Strings.Space(3))
                                            X_Arquivo.Write(Strings.Space(1))
                                            ' CD_ESPECIE is written as 3 digits here and again as
                                            ' 2 digits after the agency.
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("CD_ESPECIE").Value), "000"))
                                            X_Arquivo.Write("000")
                                            X_Arquivo.Write("0")

                                            ' The caução contract split matches the baixa branch,
                                            ' including the widening for contracts longer than six
                                            ' characters.
                                            If Format(CDbl(rst_Select.Fields("NR_CARTEIRA").Value), "00") = "03" Then
                                                Dim Codigo_Web As String = "00000"
                                                Dim Verificador_Web As String = "0"

                                                If Not IsDBNull(rst_Select.Fields("NR_CONTRATO_CAUCAO").Value) _
                                                   AndAlso rst_Select.Fields("NR_CONTRATO_CAUCAO").Value <> "" Then

                                                    Dim Contrato_WEB As String = rst_Select.Fields("NR_CONTRATO_CAUCAO").Value
                                                    Codigo_Web = Strings.Left(Contrato_WEB, Contrato_WEB.Length - 1).PadLeft(5, "0")
                                                    Verificador_Web = Contrato_WEB.Last

                                                End If

                                                X_Arquivo.Write(Codigo_Web)
                                                X_Arquivo.Write(Verificador_Web)
                                            Else
                                                X_Arquivo.Write("00000")
                                                X_Arquivo.Write("0")
                                            End If

                                            ' Uses the last six characters of the trimmed
                                            ' NR_DOCUMENTO. For example, "AB001234" gives
                                            ' "001234". A tail containing letters makes CDbl throw
                                            ' into the Catch.
                                            X_Arquivo.Write(Format(CDbl(Strings.Right(Trim(.Fields("NR_DOCUMENTO").Value), 6)), "000000"))
                                            X_Arquivo.Write(Strings.Space(4))

                                            If EmiteBoleto Then
                                                X_Arquivo.Write("1")
                                            Else
                                                X_Arquivo.Write("2")
                                            End If

                                            ' Here the carteira and command code come straight
                                            ' from the convênio, while the baixa branch takes its
                                            ' code from GetCodigoOcorrencia.
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_CARTEIRA").Value), "00")) '01 - Cobrança Simples
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("CD_COMANDO").Value), "00"))
                                            ' The digits of the document number go into 10 digits; a
                                            ' longer number widens the line.
                                            X_Arquivo.Write(Format(CDbl(ObterSomenteNumeros(.Fields("NR_DOCUMENTO").Value.ToString)), "0000000000"))
                                            ' The due date and open balance come from the staged
                                            ' row. The balance is scaled to cents as in the baixa
                                            ' branch.
                                            X_Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            X_Arquivo.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            ' After this fixed value, the line repeats the
                                            ' convênio agency and its DV.
                                            X_Arquivo.Write("756")
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA").Value), "0000"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("NR_AGENCIA_DV").Value), "0"))
                                            X_Arquivo.Write(Format(CDbl(rst_Select.Fields("CD_ESPECIE").Value), "00"))

                                            ' Only an exact "A" counts as accepted. Anything else,
                                            ' including lowercase, writes "0".
                                            If rst_Select.Fields("DS_ACEITE").Value = "A" Then
                                                X_Arquivo.Write("1")
                                            Else
                                                X_Arquivo.Write("0")
                                            End If

                                            ' DT_EMISSAO is formatted directly from the field
                                            ' value, without CDate.
                                            X_Arquivo.Write(Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                            ' A null or non-numeric instruction code is sent as
                                            ' "00" instead of failing.
                                            If IsNumeric(rst_Select.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                                X_Arquivo.Write(Format(CDbl(rst_Select.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                            Else
                                                X_Arquivo.Write("00")
                                            End If

                                            If IsNumeric(rst_Select.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                                X_Arquivo.Write(Format(CDbl(rst_Select.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                            Else
                                                X_Arquivo.Write("00")
                                            End If

                                            ' Uses the per-row rate resolved at the top of the
                                            ' loop. With comma decimals, a rate of 2 formats as
                                            ' "02,0000" and becomes "020000", 6 columns. A zero
                                            ' rate writes six zeros.
                                            If CDbl(Juros) > 0 Then
                                                X_Arquivo.Write(Replace(Format(CDbl(Juros), "#,####00.0000"), ",", ""))
                                            Else
                                                X_Arquivo.Write("000000")
                                            End If

                                            ' The fine follows the same rule and width as the
                                            ' interest above.
                                            If CDbl(Multa) > 0 Then
                                                X_Arquivo.Write(Replace(Format(CDbl(Multa), "#,####00.0000"), ",", ""))
                                            Else
                                                X_Arquivo.Write("000000")
                                            End If

                                            If EmiteBoleto Then
                                                X_Arquivo.Write("1")
                                            Else
                                                X_Arquivo.Write("2")
                                            End If

                                            'Campos referentes ao Desconto caso exista...
                                            Dim X_Data_Vencimento As Date
                                            Dim X_Dias_Desconto_Entidade As Integer
                                            Dim X_Dias_Desconto_Conta_Corrente

                                            X_Data_Vencimento = rst_Conta.Fields("DT_VENCIMENTO").Value
                                            X_Dias_Desconto_Entidade = rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value
                                            X_Dias_Desconto_Conta_Corrente = rst_Conta.Fields("NR_DIAS_DESCONTO_BOLETO").Value

                                            ' This is the same discount precedence as the baixa
                                            ' branch, written with ElseIf. The entity percentage
                                            ' wins, then the account percentage, else a zero date
                                            ' and amount.
                                            If rst_Conta.Fields("PR_DESC_BOLETO_ENTIDADE").Value > 0 Then
                                                'Neste caso deve subtrair (-) no vencimento...
                                                If X_Dias_Desconto_Entidade > 0 Then
                                                    Dim X_Data_Emissao_Desconto_Entidade As New DateTime
                                                    X_Data_Emissao_Desconto_Entidade = X_Data_Vencimento.AddDays(X_Dias_Desconto_Entidade * -1)
                                                    'Neste caso deve subtrair (-) no vencimento...
                                                    X_Arquivo.Write(Format(X_Data_Emissao_Desconto_Entidade, "ddMMyy"))
                                                Else
                                                    X_Arquivo.Write(Format(X_Data_Vencimento, "ddMMyy"))
                                                End If

                                                Dim Valor_Desconto As Object
                                                Valor_Desconto = rst_Conta.Fields("VL_PARCELA").Value * (rst_Conta.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100)
                                                X_Arquivo.Write(Replace(Format(CDbl(Valor_Desconto), "00000000000.00"), ",", ""))
                                            ElseIf rst_Conta.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value > 0 Then
                                                If X_Dias_Desconto_Conta_Corrente > 0 Then
                                                    Dim X_Data_Emissao_Desconto_Conta_Corrente As New DateTime
                                                    X_Data_Emissao_Desconto_Conta_Corrente = X_Data_Vencimento.AddDays(X_Dias_Desconto_Conta_Corrente * -1)
                                                    X_Arquivo.Write(Format(X_Data_Emissao_Desconto_Conta_Corrente, "ddMMyy"))
                                                Else
                                                    X_Arquivo.Write(Format(X_Data_Vencimento, "ddMMyy"))
                                                End If

                                                Dim Valor_Desconto As Object
                                                Valor_Desconto = rst_Conta.Fields("VL_PARCELA").Value * (rst_Conta.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100)
                                                X_Arquivo.Write(Replace(Format(CDbl(Valor_Desconto), "00000000000.00"), ",", ""))
                                            Else
                                                X_Arquivo.Write("000000")
                                                X_Arquivo.Write("0000000000000")
                                            End If

                                            ' Paired with the "0" at the same position in the
                                            ' baixa branch.
                                            X_Arquivo.Write("9")
                                            X_Arquivo.Write("000000000000")
                                            X_Arquivo.Write("0000000000000")
                                        End If

                                        ' The payer document is cleaned like the company's.
                                        ' Fourteen characters mean "02", anything else "01", and
                                        ' then it is zero-padded to 14.
                                        NR_CPFCNPJ_CLIENTE_BANCO = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                        NR_CPFCNPJ_CLIENTE_BANCO = Replace(NR_CPFCNPJ_CLIENTE_BANCO, "/", "")
                                        NR_CPFCNPJ_CLIENTE_BANCO = Replace(NR_CPFCNPJ_CLIENTE_BANCO, "-", "")

                                        If Len(NR_CPFCNPJ_CLIENTE_BANCO) = 14 Then
                                            X_Arquivo.Write("02")
                                        Else
                                            X_Arquivo.Write("01")
                                        End If

                                        NR_CPFCNPJ_CLIENTE_BANCO = NR_CPFCNPJ_CLIENTE_BANCO.PadLeft(14, "0")

                                        X_Arquivo.Write(NR_CPFCNPJ_CLIENTE_BANCO)

                                        ' Reset on every row, so null address fields cannot carry
                                        ' over the previous payer's data.
                                        Endereco = ""
                                        Bairro = ""

                                        ' When DS_ENDERECO_COBRANCA is not null, the number,
                                        ' letter, complement and neighbourhood are all taken from
                                        ' the billing fields. Otherwise they all come from the
                                        ' registration fields.
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                Endereco = .Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                Endereco = Endereco & " " & .Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                Bairro = .Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                Endereco = .Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                Endereco = Endereco & " " & .Fields("NR_NUMERO").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                Endereco = Endereco & " " & .Fields("DS_LETRA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                Endereco = Endereco & " " & .Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos
                                            End If

                                            If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                Bairro = .Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos
                                            End If
                                        End If

                                        ' The address is cut to 40 characters here and to 37 when
                                        ' written, so at most 37 characters reach the file.
                                        Endereco = Strings.Left(Trim(Endereco), 40)

                                        ' This test is separate from the street test above.
                                        ' Billing city, CEP and UF are used only when both the
                                        ' billing city and the billing CEP are present.
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                            ' The dash is removed, so "12345-678" becomes
                                            ' "12345678", which fills the 8-column field.
                                            Cep = Replace(Trim(.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                            Cidade = Strings.Left(Trim(.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                            UF = .Fields("DS_UF_COBRANCA").Value.ToString
                                        Else
                                            Cep = Replace(Trim(.Fields("NR_CEP").Value), "-", "")
                                            Cidade = Strings.Left(Trim(.Fields("DS_CIDADE").Value), 15)
                                            UF = .Fields("DS_UF").Value
                                        End If

                                        ' Mid truncates and {0,-N} pads, so each field is exactly
                                        ' N columns. The payer block is 2 + 14 + 40 + 37 + 15 + 8
                                        ' + 15 + 2 + 40 = 173 columns before the protest days.
                                        X_Arquivo.Write(String.Format("{0,-40}", Mid(.Fields("DS_ENTIDADE").Value, 1, 40)))
                                        X_Arquivo.Write(String.Format("{0,-37}", Mid(Endereco, 1, 37)))
                                        X_Arquivo.Write(String.Format("{0,-15}", Mid(Bairro, 1, 15)))
                                        X_Arquivo.Write(String.Format("{0,-8}", Mid(Cep, 1, 8)))
                                        X_Arquivo.Write(String.Format("{0,-15}", Mid(Cidade, 1, 15)))
                                        X_Arquivo.Write(String.Format("{0,-2}", Mid(UF, 1, 2)))
                                        X_Arquivo.Write(Strings.Space(40))

                                        '/// Código do boleto pode ser alterado e enviado para a remessa através de um cadastro.

                                        If rst_Select.Fields("DS_PROTESTAR").Value = "S" Then
                                            ' The protest days resolved from the current staged row
                                            ' apply only when the convênio has DS_PROTESTAR = "S".
                                            X_Arquivo.Write(Format(CDbl(Protesto), "00"))
                                        Else
                                            ' Without protest enabled on the convênio, the protest
                                            ' days are sent as "00".
                                            X_Arquivo.Write("00")
                                        End If

                                        X_Arquivo.Write(Strings.Space(1)) '/// Código para baixa não utilizado
                                        ' Every detail line ends with the current Seq and a
                                        ' newline, and Seq is advanced for the next line or the
                                        ' trailer.
                                        X_Arquivo.Write(Format(Seq, "000000") & ControlChars.NewLine)
                                        Seq += 1
                                        .MoveNext()
                                    End While
                                    ' The staged recordset is closed only after every row has been
                                    ' written.
                                    .Close()
                                    rst_Conta = Nothing
                                End If
                            End With

                            ' The trailer is "9" plus 193 + 5 × 40 spaces, 394 columns, and then
                            ' the 6-digit Seq makes 400. No newline follows, so the file ends on
                            ' the trailer.
                            X_Arquivo.Write("9")
                            X_Arquivo.Write(Strings.Space(193))
                            X_Arquivo.Write(Strings.Space(40))
                            X_Arquivo.Write(Strings.Space(40))
                            X_Arquivo.Write(Strings.Space(40))
                            X_Arquivo.Write(Strings.Space(40))
                            X_Arquivo.Write(Strings.Space(40))
                            X_Arquivo.Write(Format(Seq, "000000"))

                        End If

                        ' The convênio recordset stays open until the trailer is written, because
                        ' the loop reads its defaults for every row.
                        .Close()
                        rst_Select = Nothing
                    End With

                    ' The writer is closed before the database changes, so the file is complete on
                    ' disk when the counter moves.
                    X_Arquivo.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    Windows.Forms.Application.DoEvents()

                    ' This runs only when the convênio query returned a row; otherwise the
                    ' method has already returned.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Convenio)

                    ' Called only after the counter UPDATE has succeeded inside the Try.
                    Atualiza_Titulos_Gerados()

                    MsgBox("Arquivo Gerado com Sucesso!", vbInformation, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception

                    ' Closing the writer here releases the file handle. Because the UPDATE and
                    ' Atualiza_Titulos_Gerados come later in the Try, an exception skips both and
                    ' NR_REMESSA is left unchanged.
                    X_Arquivo.Close()
                    Trata_Erros(ex.Message & ControlChars.NewLine & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If

    End Sub
#End Region

End Class
