' Writes a bank remittance text file for the agreement typed in txt_Convenio, in the order header
' line, one detail line per installment of the current user in SRE_TMP_FINANCEIRO_BOLETOS_REMESSA,
' then trailer line. The agreement row held in rst supplies bank, wallet and default fine,
' interest, protest and discount values, and each installment's own value replaces a default only
' when it is above zero. Nr_Seq_Reg is shared by all three record kinds and numbers every line in
' order. Installments flagged for write-off or due-date change get a different first part of the
' detail line, while the payer section that follows is the same for both kinds. Only after the
' file is closed without error is the agreement's NR_REMESSA counter incremented and
' Atualiza_Titulos_Gerados called.
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa

    ''' <summary>
    ''' Runs entirely on the UI thread and reports progress through frm_Principal.st_Status, calling
    ''' DoEvents after each status change so the label repaints while the file is built.
    ''' </summary>
    Private Sub Gera_Arquivo_Sofisa()

        Dim rst As New ADODB.Recordset
        Dim St_SQL As String
        Dim rst_Parcelas As New ADODB.Recordset
        Dim rst_Param As New ADODB.Recordset
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim Nr_Seq_Reg As Integer = 1
        Dim St_Juros As String = ""
        Dim St_Multa As String = ""
        Dim St_Dias_Juros As String = ""
        Dim St_Dias_Protestar As String = ""
        Dim St_Dias_Desconto As String = ""
        Dim St_Valor_Desconto As String = ""
        Dim St_CNPJ_Cliente As String = ""
        ' Holds the agreement code as a number, so it can be placed straight into the SQL texts
        ' and the UPDATE below.
        Dim St_Convenio As Long
        Dim St_Carteira As String
        Dim cCnxSOFISA As jalneMex.Conexao
        Dim clBoletoSofisa As jalneMex.Boleto
        Dim St_Logradouro As String = ""
        Dim St_Bairro As String = ""
        Dim St_Estado As String = ""
        Dim St_Cidade As String = ""
        Dim St_CEP As String = ""
        Dim St_Caminho_Remessa As String = ""

        ' CLng throws when the text box is empty or not numeric, and because this runs before the
        ' Try block the error leaves the method before any dialog is shown.
        St_Convenio = CLng(txt_Convenio.Text)

        '* Codifica 'BEGIN ----------------------------------------
        '** Descricao...: nova conexao com banco contendo stored procedures
        cCnxSOFISA = conexaoBoleto()
        ' This object is only used further down, to get the value appended after each 12-digit
        ' nosso número.
        clBoletoSofisa = New jalneMex.Boleto(cCnxSOFISA)
        '* Codigo END</RF7877>

        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            ' The default Remessas folder under the application directory is created every time,
            ' even when the agreement has its own path, so the fallback folder always exists.
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        saveFileDialog1.Title = "Arquivo Texto"
        ' Builds a default name from the current day and month, each padded to two digits, so the
        ' 5th of March gives "POJ05031.txt".
        saveFileDialog1.FileName = "POJ" + Strings.Format(Date.Now.Day, "00") + Strings.Format(Date.Now.Month, "00") + "1.txt"
        saveFileDialog1.Filter = "Texto (*.txt) |*.txt"

        ' Reads the agreement's own remittance folder, and a blank result makes the dialog open in
        ' the Remessas folder instead.
        St_Caminho_Remessa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & St_Convenio, "", "")

        If Trim(St_Caminho_Remessa) <> "" Then
            If Not System.IO.Directory.Exists(St_Caminho_Remessa) Then
                ' A configured folder that does not exist yet is created, so the dialog can open
                ' there.
                System.IO.Directory.CreateDirectory(St_Caminho_Remessa)
            End If

            saveFileDialog1.InitialDirectory = St_Caminho_Remessa
        Else
            saveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog or leaving a blank name skips everything, so no file is written
        ' and the remittance counter is not touched.
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK _
        AndAlso Trim(saveFileDialog1.FileName) <> "" Then

            ' Opening with append set to False overwrites any existing file of that name, and
            ' ASCII encoding turns every non-ASCII character into "?", which is why payer names,
            ' addresses and cities pass through RemoveAcentos before being written.
            Dim Arquivo As New System.IO.StreamWriter(saveFileDialog1.FileName, False, System.Text.Encoding.ASCII)

            Try

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                System.Windows.Forms.Application.DoEvents()

                'Pesquisar a tabela * Tabela = TBL_FINANCEIRO_BOLETOS_CONVENIO
                With rst

                    ' A client-side cursor is used so RecordCount returns the real row count,
                    ' which the empty checks below rely on.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    St_SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & St_Convenio

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, St_SQL)

                    St_SQL = ""

                    ' No agreement row means there is nothing to send.
                    If .RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        .Close()
                        ' The writer must be closed before the delete, because the open
                        ' StreamWriter still holds the file that was created when it was opened.
                        Arquivo.Close()
                        System.IO.File.Delete(saveFileDialog1.FileName)
                        frm_Principal.st_Status.Text = "Pronto."
                        ' Leaving here skips the remittance counter update and
                        ' Atualiza_Titulos_Gerados.
                        Exit Sub
                    Else

                        '* <---------   HEADER DO ARQUIVO    ------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        ' Header line: record type "0", operation "1", "REMESSA", service "01" and
                        ' "COBRANCA" padded to 15 characters take the first 26 characters, and
                        ' agreement and bank fields follow.
                        System.Windows.Forms.Application.DoEvents()

                        '* Tipo de Registro
                        Arquivo.Write("0")
                        '** Operação
                        Arquivo.Write("1")
                        '** Literal Remessa
                        Arquivo.Write("REMESSA")
                        '** Codigo do servico 
                        Arquivo.Write("01")
                        ' The literal has seven trailing blanks so that it fills exactly 15
                        ' characters.
                        Arquivo.Write("COBRANCA       ")
                        '** Codigo da empresa 
                        Arquivo.Write(Strings.Format(.Fields("NR_CONVENIO").Value, "0000000000"))
                        ' Takes at most the first three characters of the wallet abbreviation and
                        ' then removes spaces, so an abbreviation with a space in it gives fewer
                        ' than three characters here.
                        Arquivo.Write(Replace(Mid(rst!DS_CARTEIRA_ABREVIACAO, 1, 3), " ", ""))
                        '** Codigo do banco
                        Arquivo.Write(IIf(IsDBNull(.Fields("NR_BANCO_CORRESPONDENTE").Value) = False, .Fields("NR_BANCO_CORRESPONDENTE").Value, "000"))

                        ' Four blanks separate the bank code from the branch name.
                        Arquivo.Write(Space(4))

                        ' The branch name is cut or right-padded to exactly 30 characters, so
                        ' "MATRIZ" (6 characters) is followed by 24 spaces.
                        If Len(.Fields("DS_FILIAL").Value) > 30 Then
                            Arquivo.Write(Mid(.Fields("DS_FILIAL").Value, 1, 30))
                        Else
                            Arquivo.Write(.Fields("DS_FILIAL").Value & Space(30 - Len(.Fields("DS_FILIAL").Value)))
                        End If
                        ' The bank number is written as stored, with no padding or format applied.
                        Arquivo.Write(.Fields("NR_BANCO").Value)

                        '** Nome do Banco Beneficiário   
                        Arquivo.Write(String.Format("{0,-15}", "BANCO SOFISA SA"))

                        '** Data da geração do Arquivo
                        Arquivo.Write(Strings.Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                        ' Fills the rest of the header line before the sequence number.
                        Arquivo.Write(Space(294))

                        ' The header always carries sequence 000001 because Nr_Seq_Reg starts at
                        ' 1, and every line ends with CR LF written explicitly.
                        Arquivo.Write(Strings.Format(Nr_Seq_Reg, "000000") + Chr(13) + Chr(10))

                        '* <----  Incrementa a sequencia
                        Nr_Seq_Reg = Nr_Seq_Reg + 1
                        '* Pesquisar as parcelas
                        'Salva o CNPJ de quem está emitindo a parcela para comparar e trazer o %
                        'de multa/juros de acordo com o cadastro da EP*******************************
                        With rst_Parcelas

                            ' The same shared connection is used as for the agreement query, and a
                            ' client-side cursor again gives a real RecordCount.
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' Ordering by document and installment fixes the order of detail lines
                            ' and so the sequence number each installment gets.
                            St_SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario &
                                     " ORDER BY NR_DOCUMENTO, NR_PARCELA"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Parcelas, St_SQL)

                            St_SQL = ""

                            ' The If operator only evaluates the branch it picks, so an empty
                            ' result never reads Fields, and the issuer CNPJ is taken once from
                            ' the first row and then used for every detail line.
                            St_CNPJ_Cliente = Replace(If(.RecordCount > 0, .Fields("NR_CPFCNPJ_EMPRESA").Value, ""), ".", "") ' CNPJ de quem está emitindo
                            St_CNPJ_Cliente = Replace(St_CNPJ_Cliente, "/", "")
                            ' With dots, slashes and dashes removed, a formatted CNPJ is left with
                            ' 14 digits, which later selects inscription type "02".
                            St_CNPJ_Cliente = Replace(St_CNPJ_Cliente, "-", "")
                            ' Filled again inside the loop for each installment from the payer's
                            ' document number.
                            Dim St_CNPJ_CPF_Cliente As String = "" 'CNPJ do Cedente (Contas a Receber)


                            ' With no installments the loop is skipped and the file holds only
                            ' header and trailer, so the trailer gets sequence 000002.
                            If .RecordCount > 0 Then

                                ' Each pass writes exactly one detail line and then moves on, so
                                ' the line count equals the installment count.
                                Do While Not .EOF

                                    '* <---------   CORPO DO ARQUIVO    ------------------------

                                    If CDbl(rst_Parcelas!PR_MULTA_BOLETO_ENTIDADE) > 0 Then
                                        ' An installment fine above zero wins, and otherwise the
                                        ' agreement default is used, so a value of 0 in the
                                        ' installment means use the default.
                                        St_Multa = rst_Parcelas!PR_MULTA_BOLETO_ENTIDADE
                                    Else
                                        St_Multa = rst!PR_MULTA_BOLETO
                                    End If

                                    If CDbl(rst_Parcelas!PR_JUROS_BOLETO_ENTIDADE) > 0 Then
                                        ' Same rule for interest: installment rate when above
                                        ' zero, otherwise the agreement rate.
                                        St_Juros = rst_Parcelas!PR_JUROS_BOLETO_ENTIDADE
                                    Else
                                        St_Juros = rst!PR_JUROS_BOLETO
                                    End If

                                    If CDbl(rst_Parcelas!NR_DIAS_PROTESTO_ENTIDADE) > 0 Then
                                        ' Protest days come from the installment when above zero,
                                        ' otherwise from the agreement.
                                        St_Dias_Protestar = rst_Parcelas!NR_DIAS_PROTESTO_ENTIDADE
                                    Else
                                        St_Dias_Protestar = rst!NR_DIAS_PROTESTO
                                    End If

                                    If CDbl(rst_Parcelas!NR_DIAS_DESCONTO_BOLETO) > 0 Then
                                        ' Discount days follow the same installment-first rule.
                                        St_Dias_Desconto = rst_Parcelas!NR_DIAS_DESCONTO_BOLETO
                                    Else
                                        St_Dias_Desconto = rst!NR_DIAS_DESCONTO_BOLETO
                                    End If

                                    If CDbl(rst_Parcelas!PR_DESC_BOLETO) > 0 Then
                                        ' The discount rate uses the same fallback, and a result
                                        ' of zero later makes the discount date and value fields
                                        ' all zeros.
                                        St_Valor_Desconto = rst_Parcelas!PR_DESC_BOLETO
                                    Else
                                        St_Valor_Desconto = rst!PR_DESC_BOLETO
                                    End If

                                        ' A discount day count that is not numeric becomes "0", so
                                        ' the date arithmetic further down does not fail.
                                        If Not IsNumeric(St_Dias_Desconto) Then
                                            St_Dias_Desconto = "0"
                                        End If

                                        ' Shows the eight-digit document number being written, for
                                        ' example document 42 shows as 00000042.
                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Strings.Format(.Fields("NR_DOCUMENTO").Value, "00000000") & "."
                                        System.Windows.Forms.Application.DoEvents()

                                        ' A write-off or due-date change flag set to "1" gives the
                                        ' short instruction layout, and any other installment gets
                                        ' the full registration layout in the Else branch.
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or _
                                           .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                            '** Tipo de registro na ocorrência de instrução de alteração de vencimento ou baixa
                                            Arquivo.Write("1")

                                            ' The issuer's digit count picks the inscription type:
                                            ' 14 digits give "02" and anything else, such as an
                                            ' 11-digit CPF, gives "01".
                                            If Len(St_CNPJ_Cliente) = 14 Then
                                                Arquivo.Write("02")
                                            Else
                                                Arquivo.Write("01")
                                            End If
                                            ' The issuer document is left-padded with zeros to 14
                                            ' characters, so an 11-digit number gets three leading
                                            ' zeros.
                                            Arquivo.Write(St_CNPJ_Cliente.PadLeft(14, "0"c))
                                            Arquivo.Write("000")
                                            Arquivo.Write("000000000")
                                            ' Only the first two characters of the wallet
                                            ' abbreviation are written in this layout.
                                            Arquivo.Write(Mid(rst.Fields("DS_CARTEIRA_ABREVIACAO").Value, 1, 2))
                                            Arquivo.Write(Space(6))
                                            ' Blanks and zeros that fill this layout's fixed
                                            ' positions between the wallet and the nosso número.
                                            Arquivo.Write("  000000000000" & Space(11))

                                            '* Verifica se o convênio gerar nosso número
                                            If rst.Fields("X_GERANOSSONUMERO").Value = 1 Then
                                                ' Only agreements with X_GERANOSSONUMERO = 1 write
                                                ' the installment's nosso número, padded to eight
                                                ' digits, and the rest write eight zeros.
                                                Arquivo.Write(Strings.Format(.Fields("NR_NOSSO_NUMERO").Value, "00000000"))
                                            Else
                                                Arquivo.Write("00000000")
                                            End If
                                            '* <------------------------------
                                            Arquivo.Write(Space(13))
                                            ' After these blanks come the wallet number, the
                                            ' occurrence code chosen by GetCodigoOcorrencia from
                                            ' the write-off flag and NR_CONVENIO, and a ten-zero
                                            ' reason field.
                                            Arquivo.Write(Space(24))
                                            '** Identificador da carteira
                                            Arquivo.Write(Strings.Format(rst!NR_CARTEIRA, "0"))

                                            '* Verifica qual ocorrencia será usada
                                            Arquivo.Write(GetCodigoOcorrencia(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, .Fields("NR_CONVENIO").Value))

                                            '* Motivo da Ocorrencia
                                            Arquivo.Write("0000000000")

                                            '* Data do Movimento 
                                            If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso
                                                .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                                ' A movement date is written only for a due-date
                                                ' change without write-off, and it is the new due
                                                ' date as ddMMyy.
                                                Arquivo.Write(Strings.Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                            Else
                                                Arquivo.Write("000000")
                                            End If

                                            '* Valor Titulo 
                                            If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                                ' For a write-off the full installment value is sent
                                                ' in cents, truncated by Int, so 1234.567 becomes
                                                ' 123456 and "0000000123456".
                                                Arquivo.Write(Strings.Format(Int(.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                            Else
                                                ' A due-date change sends the open balance in cents
                                                ' instead, and the interest field further on is the
                                                ' balance times the interest rate, rounded to a
                                                ' whole number by the 13-digit format.
                                                Arquivo.Write(Strings.Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                            End If

                                            '* Codigo do Banco  
                                            Arquivo.Write("000")

                                            '* Zeros   
                                            Arquivo.Write("0000")

                                            '* Zero
                                        Arquivo.Write("0")

                                        '* Numero OCORRENCIA TIPO R 
                                        Arquivo.Write("00")

                                        '* Numero do Documento
                                        Arquivo.Write(" ")

                                        '* Preencher com ZEROS    
                                        Arquivo.Write("000000")

                                            '* Carteira   
                                            Arquivo.Write("00")

                                            '* Codigo OCORRENCIA TIPO R 
                                            Arquivo.Write("00")

                                            '* Valor Juros Mora   
                                            Arquivo.Write(Strings.Format(.Fields("VL_SALDO").Value * CDbl(St_Juros), "0000000000000"))

                                            '* Preencher com ZEROS    
                                            Arquivo.Write("000000")

                                            '* Valor Desconto    
                                            Arquivo.Write("0000000000000")

                                            '* Valor do IOF    
                                            Arquivo.Write("0000000000000")

                                            '* Valor abatimento    
                                            Arquivo.Write("0000000000000")

                                        Else

                                            '** Tipo de Registro
                                            Arquivo.Write("1")

                                            '** Tipo de Inscricao da empresa
                                            If Len(St_CNPJ_Cliente) = 14 Then
                                                ' Full registration record: the issuer's inscription
                                                ' type and number lead the line, just as in the
                                                ' short layout.
                                                Arquivo.Write("02")
                                            Else
                                                Arquivo.Write("01")
                                            End If

                                            '** Numero de Inscricao da empresa
                                            Arquivo.Write(St_CNPJ_Cliente.PadLeft(14, "0"c))

                                            '** Numero do convenio
                                            Arquivo.Write(Strings.Format(rst.Fields("NR_CONVENIO").Value, "0000000000"))

                                            ' Here the first three characters of the wallet
                                            ' abbreviation are written with any spaces kept.
                                            Arquivo.Write(Mid(rst.Fields("DS_CARTEIRA_ABREVIACAO").Value, 1, 3))

                                            ' In the detail line a missing correspondent bank
                                            ' falls back to NR_BANCO rather than to "000" as in
                                            ' the header.
                                            Arquivo.Write(IIf(IsDBNull(rst.Fields("NR_BANCO_CORRESPONDENTE").Value) = False,
                                                              rst.Fields("NR_BANCO_CORRESPONDENTE").Value,
                                                              rst.Fields("NR_BANCO").Value))

                                            ' After these four blanks comes the participant
                                            ' control field: "CR", CD_LANCAMENTO in six digits,
                                            ' NR_PARCELA in six digits and eleven blanks, 25
                                            ' characters in all.
                                            Arquivo.Write(Space(4))

                                            '* Numero de Controle do Participante   
                                            Arquivo.Write("CR" & Strings.Format(.Fields("CD_LANCAMENTO").Value, "000000") &
                                                          Strings.Format(.Fields("NR_PARCELA").Value, "000000") & Space(11))

                                            '* Numero Bancario 
                                            Dim St_DV_NOSSO_NUMERO As String = ""

                                        ' The nosso número is formatted to 12 digits and passed to
                                        ' CN_DV with the other arguments exactly as shown, and the
                                        ' string it returns is written directly after those 12
                                        ' digits.
                                        St_DV_NOSSO_NUMERO = clBoletoSofisa.CN_DV(Strings.Format(.Fields("NR_NOSSO_NUMERO").Value, "000000000000"), "637", False, 9)

                                        ' This check reads CD_BANCO_CORRESPONDENTE, while the bank
                                        ' code fields elsewhere test NR_BANCO_CORRESPONDENTE.
                                        If Not IsDBNull(rst.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                            ' With a correspondent bank the 11 zeros come first
                                            ' and the nosso número and its appended value follow.
                                            Arquivo.Write("00000000000" & Strings.Format(.Fields("NR_NOSSO_NUMERO").Value, "000000000000") & St_DV_NOSSO_NUMERO)
                                        Else

                                            If rst.Fields("X_GERANOSSONUMERO").Value = 1 Then
                                                ' Without a correspondent bank, agreements that
                                                ' generate nosso número put the number and its
                                                ' appended value first and the 11 zeros after them.
                                                Arquivo.Write(Strings.Format(.Fields("NR_NOSSO_NUMERO").Value, "000000000000") & St_DV_NOSSO_NUMERO & "00000000000")

                                            Else
                                                ' When the agreement does not generate nosso número,
                                                ' the field is 11 zeros plus 13 blanks, 24
                                                ' characters in all. That matches the other branches
                                                ' only when the check digit is one character.
                                                Arquivo.Write("00000000000")
                                                ' The 13 blanks stand where the 12 digits and the
                                                ' appended value go in the other branches.
                                                Arquivo.Write(Space(13))
                                            End If
                                        End If

                                        '** Preencher somente quando existir rateio de credito
                                        Arquivo.Write(Space(3))

                                        ' Both agreement settings are read with a separate query
                                        ' on every installment, using the CD_CONVENIO of the
                                        ' agreement row.
                                        Dim MostrarValorMultaNoBoleto As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_MOSTRAR_VALOR_MULTA FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {rst.Fields("CD_CONVENIO").Value}", False, False)
                                        Dim NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO As Integer = retornarValorConsulta(Of Integer)($"SELECT NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {rst.Fields("CD_CONVENIO").Value}", 0, False)
                                        '* Codigo da Multa
                                        If St_Multa <> "0,00" Then
                                            If MostrarValorMultaNoBoleto Then
                                                ' Code "1" sends a money amount: the balance times
                                                ' the fine percent, formatted with two decimals and
                                                ' the comma removed, so a balance of 150 with "2,00"
                                                ' gives 3,00, then 300, then "0000000000300".
                                                Arquivo.Write("1")
                                                Arquivo.Write(Strings.Format(CInt(Strings.Format(rst_Parcelas.Fields("VL_SALDO").Value * (CDbl(St_Multa) / 100), "Standard").Replace(",", "")), "0000000000000"))
                                            Else
                                                ' Code "2" sends the percentage itself in
                                                ' hundredths, so "2,00" becomes 200 and
                                                ' "0000000000200".
                                                Arquivo.Write("2")
                                                Arquivo.Write(Strings.Format(CInt(Strings.Format(CDbl(St_Multa), "Standard").Replace(",", "")), "0000000000000"))
                                            End If
                                        Else
                                            ' With no fine the code is "0" and the amount is 13
                                            ' zeros.
                                            Arquivo.Write("0")
                                            Arquivo.Write("0000000000000")
                                        End If

                                        ' The days after due date before the fine applies are
                                        ' written as two digits, so 3 becomes "03".
                                        Arquivo.Write(Strings.Format(NR_DIAS_COBRAR_MULTA_APOS_VENCIMENTO, "00"))

                                        ' After these blanks come the currency field "4", the
                                        ' wallet id "01", then the document number in eight digits
                                        ' followed by the installment in two, so document 42
                                        ' installment 3 gives "0000004203".
                                        Arquivo.Write(Space(2))

                                        '* Quantidade de Moedas  
                                        Arquivo.Write("4")

                                        '* Id da Carteira  
                                            Arquivo.Write("01")

                                            '* Identificação Emissão do Titulo  
                                            Arquivo.Write(Strings.Format(.Fields("NR_DOCUMENTO").Value, "00000000") &
                                       Strings.Format(.Fields("NR_PARCELA").Value, "00"))

                                            '* Vencimento do título          
                                            Arquivo.Write(Strings.Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                            '* Valor do Título             
                                            Arquivo.Write(Strings.Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000")) 'Saldo

                                            '* Código do Banco / Cod Banco Correspondente                 
                                            Arquivo.Write(IIf(IsDBNull(rst.Fields("NR_BANCO_CORRESPONDENTE").Value) = False,
                                                              rst.Fields("NR_BANCO_CORRESPONDENTE").Value,
                                                              rst.Fields("NR_BANCO").Value))

                                            '* Agencia Cobradora                      
                                            Arquivo.Write("0000")

                                            '* DAC da Agencia Cobradora
                                            Arquivo.Write("0")

                                            '* Especie do Título   
                                            Arquivo.Write(Strings.Format(rst.Fields("CD_ESPECIE").Value, "00"))

                                            '* Aceite 
                                            Arquivo.Write(rst.Fields("DS_ACEITE").Value)

                                            '* Data da Emissão do Título     
                                            Arquivo.Write(Strings.Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                            '* Primeira Instrução           
                                            Arquivo.Write("00")

                                            '* Segunda Instrução
                                            Arquivo.Write("00")

                                            '* Valor do Juros 1 dia              
                                        Arquivo.Write(Strings.Format(.Fields("VL_SALDO").Value * CDbl(St_Juros), "0000000000000")) ' Saldo 


                                            '* Data Limite para Desconto                       
                                            '* Valor do Desconto      
                                            If CDbl(St_Valor_Desconto) > 0 Then
                                                ' The discount limit date is the due date minus the
                                                ' discount days, so a due date on the 15th with 5
                                                ' days gives the 10th of the same month.
                                                Arquivo.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(St_Dias_Desconto) * -1), "ddMMyy"))
                                                ' The discount value is the balance times the
                                                ' discount rate, rounded to a whole number by the
                                                ' 13-digit format.
                                                Arquivo.Write(Strings.Format(.Fields("VL_SALDO").Value * CDbl(St_Valor_Desconto), "0000000000000"))
                                            Else
                                                ' No discount means zero date and zero value.
                                                Arquivo.Write("000000")
                                                ' After this, both layouts continue with the same
                                                ' payer section, so anything written below applies
                                                ' to every detail line.
                                                Arquivo.Write("0000000000000")
                                            End If

                                            '* Valor do IOF a ser Recolhido         
                                            Arquivo.Write("0000000000000")

                                            '* Valor do Abatimento
                                            Arquivo.Write("0000000000000")
                                        End If

                                        ' The payer's document is stripped of dots, slashes and
                                        ' dashes the same way as the issuer's, and its length
                                        ' picks the payer inscription type below.
                                        St_CNPJ_CPF_Cliente = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "") ' titulo a receber -  Quem vai pagar a conta
                                        St_CNPJ_CPF_Cliente = Replace(St_CNPJ_CPF_Cliente, "/", "")
                                        St_CNPJ_CPF_Cliente = Replace(St_CNPJ_CPF_Cliente, "-", "")

                                        '* Endereço
                                        St_Logradouro = ""
                                        ' Both parts are reset on every installment, so no address
                                        ' carries over from the previous payer.
                                        St_Bairro = ""
                                        ' A non-null billing street switches the whole street and
                                        ' district to the billing fields, otherwise the customer's
                                        ' own address fields are used.
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then

                                            If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                                St_Logradouro = MetodosExtensao.RemoveAcentos(.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                                ' Street, number, letter and complement are joined
                                                ' with single spaces, and any null part is simply
                                                ' left out.
                                                St_Logradouro = St_Logradouro & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                                                St_Logradouro = St_Logradouro & " " & .Fields("DS_LETRA_COBRANCA").Value
                                            End If

                                            If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                                St_Logradouro = St_Logradouro & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim)
                                            End If

                                            If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                                ' The district stays empty when the chosen source
                                                ' has none.
                                                St_Bairro = MetodosExtensao.RemoveAcentos(.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                            End If
                                        Else

                                                If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                                    ' Fallback to the customer's registered address,
                                                    ' built from the parts in the same order as the
                                                    ' billing address.
                                                    St_Logradouro = MetodosExtensao.RemoveAcentos(.Fields("DS_ENDERECO").Value.ToString.Trim)
                                                End If

                                                If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                                    St_Logradouro = St_Logradouro & " " & .Fields("NR_NUMERO").Value
                                                End If

                                                If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                                                    St_Logradouro = St_Logradouro & " " & .Fields("DS_LETRA").Value
                                                End If

                                                If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                                                    St_Logradouro = St_Logradouro & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_COMPLEMENTO").Value.ToString.Trim)
                                                End If


                                                If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                                                    St_Bairro = MetodosExtensao.RemoveAcentos(.Fields("DS_BAIRRO").Value.ToString.Trim)
                                                End If
                                        End If

                                        ' The joined street is trimmed and cut to 40 characters
                                        ' before being padded to that width below.
                                        St_Logradouro = Strings.Left(Strings.Trim(St_Logradouro), 40)

                                        '* Trazer o CEP, Cidade e Estado de cobranca
                                        'caso não venha esses dados, trazer o mesmo do cliente
                                        If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso
                                           Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then

                                                ' Billing CEP, city and state are used only when
                                                ' both billing city and billing CEP are present, and
                                                ' otherwise all three come from the customer.
                                                St_CEP = Replace(Strings.Trim(.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                                St_CEP = Replace(St_CEP, ".", "")
                                                ' The city has accents removed and is cut to 15
                                                ' characters, and it is padded to that width when
                                                ' written.
                                                St_Cidade = Strings.Left(Strings.Trim(.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)
                                                St_Estado = .Fields("DS_UF_COBRANCA").Value
                                        Else
                                            ' Dashes and dots are removed from the CEP, so
                                            ' "12.345-678" becomes "12345678".
                                            St_CEP = Replace(Strings.Trim(.Fields("NR_CEP").Value), "-", "")
                                            St_CEP = Replace(St_CEP, ".", "")
                                            St_Cidade = Strings.Left(Strings.Trim(.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)
                                            St_Estado = .Fields("DS_UF").Value
                                        End If

                                        ' A 14-digit payer document gives "02" and any other
                                        ' length gives "01".
                                        If Strings.Len(St_CNPJ_CPF_Cliente) = 14 Then
                                            Arquivo.Write("02")
                                        Else
                                            Arquivo.Write("01")
                                        End If

                                        '* CNPJ DA EMPRESA DO CEDENTE
                                        St_CNPJ_CPF_Cliente = St_CNPJ_CPF_Cliente.PadLeft(14, "0"c)
                                        ' The payer document is left-padded with zeros to 14
                                        ' characters.
                                        Arquivo.Write(St_CNPJ_CPF_Cliente)

                                        '* Nome do Cliente
                                        If Strings.Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos()) > 30 Then
                                            ' The payer name, without accents, is cut or
                                            ' right-padded to exactly 30 characters.
                                            Arquivo.Write(Mid(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 30))
                                        Else
                                            Arquivo.Write(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos() & Space(30 - Strings.Len(.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos())))
                                        End If

                                        ' Ten blanks follow the name.
                                        Arquivo.Write(Space(10))

                                        '* Endereco 
                                        Arquivo.Write(String.Format("{0,-40}", Mid(St_Logradouro, 1, 40)))

                                        ' The district is cut and left-aligned to 12 characters,
                                        ' and the street before it to 40.
                                        Arquivo.Write(String.Format("{0,-12}", Mid(St_Bairro, 1, 12)))

                                        '* CEP
                                        Arquivo.Write(St_CEP)

                                        '* Cidade
                                        Arquivo.Write(St_Cidade & Space(15 - Strings.Len(St_Cidade)))

                                        '* Estado
                                        Arquivo.Write(St_Estado)

                                        '* Sacador ou Avalista  
                                        If IsNumeric(.Fields("CD_AVALISTA").Value) Then
                                            ' When the installment has a numeric guarantor code,
                                            ' the agreement flag decides whether
                                            ' DS_CEDENTE_AVALISTA or DS_AVALISTA fills the
                                            ' 30-character field.
                                            If rst.Fields("X_CEDENTE_AVALISTA").Value = 1 Then
                                                Arquivo.Write(String.Format("{0,-30}", Mid(.Fields("DS_CEDENTE_AVALISTA").Value, 1, 30)))
                                            Else
                                                Arquivo.Write(String.Format("{0,-30}", Mid(.Fields("DS_AVALISTA").Value, 1, 30)))
                                            End If
                                        Else
                                            ' Without a guarantor the field is 30 blanks.
                                            Arquivo.Write(Space(30))
                                        End If
                                        Arquivo.Write(Space(4))

                                        ' After these blanks come the protest days as two digits
                                        ' and a single "0" for the limit days after due date.
                                        Arquivo.Write(Space(6))

                                        '* Numero de dias para protestar    
                                        Arquivo.Write(Strings.Format(CDbl(St_Dias_Protestar), "00"))

                                        '* Dias do prazo limite de recebimento apos o vencimento    
                                        Arquivo.Write("0")

                                        ' The detail line ends with its sequence number, so the
                                        ' first installment is 000002 because the header took
                                        ' 000001.
                                        Arquivo.Write(Strings.Format(Nr_Seq_Reg, "000000") + Chr(13) + Chr(10))

                                        ' Incremented once per line, so after N installments the
                                        ' trailer receives N + 2.
                                        Nr_Seq_Reg = Nr_Seq_Reg + 1

                                        ' Advancing inside the loop is what lets it reach EOF and
                                        ' stop.
                                        .MoveNext()

                                    Loop

                                    ' Closing here and clearing the variable means the Catch block
                                    ' gets Nothing for this recordset if a later step fails.
                                    .Close()
                                    rst_Parcelas = Nothing
                                End If
                            End With

                            '* <---------   TRAILER DO ARQUIVO    ------------------------

                            '* Tipo de Registro
                            Arquivo.Write("9")

                            '* Complemento de Registro
                            Arquivo.Write(Space(393))

                            '* Número Sequencial de Registro 
                            Arquivo.Write(Strings.Format(Nr_Seq_Reg, "000000") + Chr(13) + Chr(10))

                        End If

                        ' The trailer, "9", 393 blanks and a six-digit sequence, is 400 characters
                        ' and is the last line written.
                        .Close()
                        ' Cleared like rst_Parcelas so the Catch block does not close it a second
                        ' time.
                        rst = Nothing
                End With

                        ' The file is closed before the counter update, so the remittance number
                        ' only advances once the whole file has been written without an exception.
                        Arquivo.Close()

                        frm_Principal.st_Status.Text = "Pronto."
                        System.Windows.Forms.Application.DoEvents()

                        ' Incrementing NR_REMESSA happens only on success, so a failed or
                        ' cancelled run leaves the counter unchanged.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & St_Convenio)

                        ' Runs after the counter update, so it is skipped too when anything above
                        ' throws.
                        Atualiza_Titulos_Gerados()
                        MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception

                ' On any failure the writer and both recordsets are closed, the error is passed to
                ' Trata_Erros with the method name, and the counter update and
                ' Atualiza_Titulos_Gerados are not reached.
                Arquivo.Close()
                Fechar_Recordset(rst_Parcelas)
                Fechar_Recordset(rst)
                Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try

        End If

    End Sub

End Class
