' Builds a fixed-width collection remittance file for one agreement, chosen by the number in the
' convênio text box, and saves it where the user picks. One agreement row supplies the header, the
' default charges and the remittance counter; the pending title rows staged for the current user
' each become one detail line; a trailer closes the file. Each detail is either an instruction
' line for an existing title (write-off or due-date change) or a new-title line. A running
' sequence number numbers every line: header first, then each detail, trailer last. The stored
' counter is raised and Atualiza_Titulos_Gerados is called only after the file is fully written
' and closed, so an earlier failure leaves the counter as it was.
Imports System.IO
Imports System.Text
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread, and each status text is followed by Application.DoEvents so the
    ''' status bar repaints between slow steps. Reg holds the agreement row for the whole run and is
    ''' read again for every detail. TMP_Consulta walks the pending titles. Seq numbers the lines.
    ''' CD_PREFIXO_BANCO_CORRESPONDENTE is fixed once from the agreement before the loop and reused
    ''' in every detail.
    ''' </summary>
    Private Sub Gera_Arquivo_Sicoob_Correspondente_Bradesco()

        Dim Reg As New ADODB.Recordset
        Dim SQL As String
        Dim TMP_Consulta As New ADODB.Recordset
        Dim TMP_Consulta_Entidade As New ADODB.Recordset
        Dim sr As SaveFileDialog = New SaveFileDialog()
        ' Line counter written in the last six columns of every line; it starts at 1 for the
        ' header.
        Dim Seq As Integer = 1
        Dim ds_Juros As String = ""
        Dim ds_Protestar As String = ""
        Dim CD_DIAS_DESCONTO_BOLETO_ARQUIVO_REMESSA As String = ""
        Dim ds_Dac As String
        Dim Banco_Emite_Boleto As Boolean = False
        Dim s_Tabela As String
        Dim ds_Base_Dac As String
        Dim ds_Multa As String
        Dim ds_Endereco As String = ""
        Dim NR_CEP As String = ""
        ' The text box value is converted to Long implicitly. Non-numeric text throws here, before
        ' the Try, so that error does not reach Trata_Erros. Being a Long, only digits are
        ' concatenated into the SQL filters below.
        Dim txt_Convenio As Long = Me.txt_Convenio.Text
        ' Stays "0" when the agreement row has neither a prefix nor a correspondent bank number,
        ' and later formats as "000".
        Dim CD_PREFIXO_BANCO_CORRESPONDENTE As String = "0"

        ' Context object filled from the main form and the shared connection and settings, then
        ' handed to the Boleto helper. Boleto.CN_DV is the only Boleto member this routine uses.
        Dim Funcoes_Arquivos As New jalneMex.Conexao

        Funcoes_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
        Funcoes_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
        Funcoes_Arquivos.Ds_UF = frm_Principal.st_UF.Text
        Funcoes_Arquivos.st_Status_Principal = frm_Principal.st_Status
        Funcoes_Arquivos.Tag_Exportacao = ""
        Funcoes_Arquivos.frm_Pai_Principal = frm_Principal
        Funcoes_Arquivos.CnBanco_Principal = ConexaoBd.CnBanco
        Funcoes_Arquivos.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        Funcoes_Arquivos.X_Database_Log_Principal = Variaveis.X_Database_Log
        Funcoes_Arquivos.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        Funcoes_Arquivos.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        Funcoes_Arquivos.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        Funcoes_Arquivos.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Funcoes_Arquivos.img_Menus_Principal = frm_Principal.img_Menus
        Funcoes_Arquivos.sta_Menu_Principal = frm_Principal.sta_Menu
        Funcoes_Arquivos.Loading_Principal = frm_Principal.Loading
        Funcoes_Arquivos.User_DB_Principal = ConexaoBd.User_DB
        Funcoes_Arquivos.Senha_DB_Principal = ConexaoBd.Senha_DB
        Funcoes_Arquivos.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Funcoes_Arquivos.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        Funcoes_Arquivos.frm_Chamou_Principal = Variaveis.frm_Chamou

        Dim Boleto As New jalneMex.Boleto(Funcoes_Arquivos) ' [BOLETO]

        'SE NAO EXISTE PASTA REMESSA, CRIA
        If Directory.Exists(My.Application.Info.DirectoryPath + "\Remessas") = False Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\Remessas")
        End If

        'ARQUIVO
        sr.Title = "Arquivo Texto"
        ' Suggested name is "CB", the two-digit day, the two-digit month, then "01.REM". The "01"
        ' part is a literal, so every suggestion made on the same day is identical.
        sr.FileName = "CB" & Format(DatePart("d", Now), "00") & Format(DatePart("M", Now), "00") & "01.REM"
        sr.Filter = "Texto (*.txt) |*.txt"

        ' Per-agreement output folder, looked up by the agreement code. When it is filled, the
        ' folder is created if missing and used as the dialog's start folder. Otherwise the app's
        ' Remessas folder created above is used.
        Dim ds_Caminho_Remessa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                       "CD_CONVENIO = " & txt_Convenio, "", "")

        If Trim(ds_Caminho_Remessa) <> "" Then
            If Not Directory.Exists(ds_Caminho_Remessa) Then
                Directory.CreateDirectory(ds_Caminho_Remessa)
            End If
            sr.InitialDirectory = ds_Caminho_Remessa
        Else
            sr.InitialDirectory = My.Application.Info.DirectoryPath + "\Remessas"
        End If

        ' Cancel, or an empty name, skips everything: no file is written and the counter does not
        ' change.
        If sr.ShowDialog = Windows.Forms.DialogResult.OK AndAlso Trim(sr.FileName) <> "" Then
            ' Append is False, so an existing file of the same name is overwritten. ASCII encoding
            ' writes any non-ASCII character as '?', which is why names and address parts go
            ' through RemoveAcentos first. The file exists on disk from this point, even if no
            ' lines are written.
            Dim Janela As StreamWriter = New StreamWriter(sr.FileName, False, Encoding.ASCII)

            Try

                'FORMULARIO
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                Application.DoEvents()

                'TITULOS
                With Reg
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' checks below rely on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & txt_Convenio
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Reg, SQL)
                    SQL = String.Empty

                    ' With no agreement row, no header or detail is written; the empty file is
                    ' removed and the routine ends here.
                    If .RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        .Close()
                        Janela.Close()
                        ' The writer must be closed first; deleting a file still held open by the
                        ' StreamWriter would fail.
                        File.Delete(sr.FileName)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    Else

                        'HEADER
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()

                        ' Header widths: this literal is 26 characters, then agency 13, agreement
                        ' 7, branch name 30, the bank text padded to 18, date 6, 8 blanks, "SX" 2,
                        ' remittance number 7, 277 blanks and sequence 6, for 400 in total.
                        Janela.Write("01REMESSA01COBRANCA       ")
                        Janela.Write(Format(CDbl(Reg("NR_AGENCIA").Value), "0000000000000"))
                        Janela.Write(Format(CDbl(Reg("NR_CONVENIO").Value), "0000000"))

                        ' The branch name is cut or space-padded to exactly 30. The padding is
                        ' computed from the length before accent removal.
                        If Len(Reg("DS_FILIAL").Value) > 30 Then
                            Janela.Write(Mid(MetodosExtensao.RemoveAcentos(Reg("DS_FILIAL").Value.ToString), 1, 30))
                        Else
                            Janela.Write(MetodosExtensao.RemoveAcentos(Reg("DS_FILIAL").Value.ToString) & Space(30 - Len(Reg("DS_FILIAL").Value)))
                        End If

                        Janela.Write(String.Format("{0,-18}", "756BANCOOB"))
                        ' The date comes from the database server rather than the local clock,
                        ' written as ddMMyy.
                        Janela.Write(Format(Funcoes.Busca_DataHora_Servidor(1), "ddMMyy"))
                        Janela.Write(Space(8))
                        Janela.Write("SX")

                        ' The header carries the stored counter plus one, and the UPDATE after
                        ' writing stores the same increment. For example, a stored 41 gives
                        ' 0000042 in the header, and the table then holds 42, as long as the
                        ' queried row reflects that table.
                        Janela.Write(Format(CDbl(Reg("NR_REMESSA").Value) + 1, "0000000"))
                        Janela.Write(Space(277))
                        ' vbNewLine ends each line with CR+LF. The header's sequence is always
                        ' 000001.
                        Janela.Write(Format(Seq, "000000") & vbNewLine)

                        ' Prefix precedence is NR_PREFIXO_BANCO_CORRESPONDENTE, then
                        ' NR_BANCO_CORRESPONDENTE, else the initial "0".
                        If Not IsDBNull(Reg("NR_PREFIXO_BANCO_CORRESPONDENTE").Value) Then
                            CD_PREFIXO_BANCO_CORRESPONDENTE = Reg("NR_PREFIXO_BANCO_CORRESPONDENTE").Value
                        ElseIf Not IsDBNull(Reg("NR_BANCO_CORRESPONDENTE").Value) Then
                            CD_PREFIXO_BANCO_CORRESPONDENTE = Reg("NR_BANCO_CORRESPONDENTE").Value
                        End If

                        ' Normalised to three digits, so 5 becomes "005". A non-numeric value
                        ' makes CDbl throw into the Catch.
                        CD_PREFIXO_BANCO_CORRESPONDENTE = Format(CDbl(CD_PREFIXO_BANCO_CORRESPONDENTE), "000")

                        Seq = Seq + 1

                        'DETALHE
                        With TMP_Consulta
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Only rows staged in the temporary remittance table under the current
                            ' user's code are exported.
                            SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TMP_Consulta, SQL)
                            SQL = String.Empty

                            Dim Codigo_Cedente As String = If(.RecordCount > 0, Replace(Replace(Replace(.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", ""), "/", ""), "-", ""), "")
                            Dim NR_CPFCNPJ_CLIENTE As String = ""

                            ' Fine, interest, protest days and discount days are taken from each
                            ' pending row for its own detail. A value above
                            ' zero on that row wins; zero or negative falls back to the agreement
                            ' default. CDbl throws if the row field is DBNull.
                            If .RecordCount > 0 Then
                                ' One detail line per pending row. Seq and the open writer carry
                                ' over between iterations; the per-row values are reassigned on
                                ' each pass.
                                Do Until .EOF

                                'CALCULOS PARCELA    
                                'MULTA
                                If CDbl(.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    ds_Multa = CStr(.Fields("PR_MULTA_BOLETO_ENTIDADE").Value)
                                Else
                                    ds_Multa = CStr(Reg("PR_MULTA_BOLETO").Value)
                                End If

                                'JUROS
                                If CDbl(.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    ds_Juros = CStr(.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) 'COLOCA CAMPO QUE SERA MULTIPLICADO
                                Else
                                    ds_Juros = CStr(Reg("PR_JUROS_BOLETO").Value)
                                End If

                                If CDbl(.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    ds_Protestar = CStr(.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value)
                                Else
                                    ds_Protestar = CStr(Reg("NR_DIAS_PROTESTO").Value)
                                End If

                                If CDbl(.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    CD_DIAS_DESCONTO_BOLETO_ARQUIVO_REMESSA = CStr(.Fields("NR_DIAS_DESCONTO_BOLETO").Value)
                                Else
                                    CD_DIAS_DESCONTO_BOLETO_ARQUIVO_REMESSA = CStr(Reg("NR_DIAS_DESCONTO_BOLETO").Value)
                                End If

                                'DETALHE

                                    'CALCULOS PARCELA
                                    If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                        ' Instruction line for an existing title, chosen when
                                        ' either the write-off flag or the due-date change flag is
                                        ' "1". Where both are set, write-off decides the due date
                                        ' and value fields below.
                                        Janela.Write("1")
                                        Janela.Write("0000000000000000000")

                                        'BENEFICIARIO
                                        If .Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                            ' When the bank prints the slip, the agency is four
                                            ' digits and the agreement slot is zeroed. Otherwise
                                            ' the agency goes through Utilidades.Preencher with
                                            ' width 10.
                                            Janela.Write(Format(CDbl(Reg("NR_AGENCIA").Value), "0000"))
                                            Janela.Write("0000000")
                                            Janela.Write(Space(6))
                                        Else
                                            s_Tabela = Utilidades.Preencher(Reg("NR_AGENCIA").Value, 10, False, False)
                                            Janela.Write(s_Tabela)
                                            Janela.Write("0000000")
                                        End If

                                        'MODALIDADE
                                        Janela.Write("  000000000000" & Space(11))

                                        'CÓDIGO SISTEMA
                                        Janela.Write("00000000")

                                        'CONTROLE PARTICIPANTE
                                        Dim Convenio_Utilizado_Nosso_Numero As Boolean = Reg("X_GERANOSSONUMERO").Value
                                        ' Reassigned from each row, so the previous title's flag
                                        ' never leaks into this one.
                                        Banco_Emite_Boleto = .Fields("X_BANCO_EMITE_BOLETO").Value
                                        ' The number field is zeroed only when the agreement does
                                        ' not generate its own nosso número and the bank prints
                                        ' the slip. Every other combination writes the number and
                                        ' its check digit.
                                        If Convenio_Utilizado_Nosso_Numero = False AndAlso Banco_Emite_Boleto = True Then
                                            Janela.Write("000000000000")
                                        Else
                                            ' The number is the emission year as yy, the
                                            ' three-digit prefix, and nosso número as six digits.
                                            ' With yy 24, prefix 005 and nosso número 123, it is
                                            ' 24005000123, 11 characters.
                                            Janela.Write(Format(CDate(.Fields("DT_EMISSAO").Value), "yy") & CD_PREFIXO_BANCO_CORRESPONDENTE & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000"))
                                            ' The check-digit base puts the two-digit carteira in
                                            ' front: carteira 9 turns the example into
                                            ' 0924005000123. CN_DV computes from this base with
                                            ' the fixed arguments shown, and its result is written
                                            ' directly after the number.
                                            ds_Base_Dac = Format(CDbl(Reg("NR_CARTEIRA").Value), "00") & Format(CDate(.Fields("DT_EMISSAO").Value), "yy") & CD_PREFIXO_BANCO_CORRESPONDENTE & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000")
                                            ds_Dac = Boleto.CN_DV(ds_Base_Dac, "237", False, 7)
                                            Janela.Write(ds_Dac)
                                        End If

                                        'CONTROLE 
                                        Janela.Write("0000000000")

                                        'IDENTIFICAÇÃO BOLETO
                                        If Reg("X_GERANOSSONUMERO").Value = True Then
                                            ' Writes 2 when the agreement generates nosso número,
                                            ' 1 otherwise. This is the same agreement flag used in
                                            ' the zero-number test above.
                                            Janela.Write("2")
                                        Else
                                            Janela.Write("1")
                                        End If

                                        Janela.Write(" ") 'BRANCOS

                                        'FILIA_VENDA
                                        Janela.Write(Space(14)) 'BRANCO

                                        'CODIGO OCORRENCIA
                                        Janela.Write(GetCodigoOcorrencia(CBool(.Fields("X_GERAR_OCORRENCIA_BAIXA").Value), CStr(.Fields("NR_CONVENIO").Value)))

                                        'SEU NUMERO
                                        Janela.Write("0000000000")

                                        'VENCIMENTO
                                        'Se houver alteração vencimento e nao for baixa
                                        If .Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                            ' The due date is sent only for a pure due-date
                                            ' change. A write-off, even with the change flag set,
                                            ' sends six zeros.
                                            Janela.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                        Else
                                            Janela.Write("000000")
                                        End If

                                        'VALOR TÍTULO
                                        If .Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                            ' Amounts are in cents and truncated: Int(150.759 *
                                            ' 100) = 15075, written as 0000000015075. A write-off
                                            ' sends the instalment value; a due-date change sends
                                            ' the open balance.
                                            Janela.Write(Format(Int(.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                        Else
                                            Janela.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                        End If

                                        'BANCO
                                        Janela.Write("00000000")

                                        'AG. ENCARREGADA COBRANÇA
                                        Janela.Write("00")

                                        'BRANCO
                                        Janela.Write(" ")

                                        'CODIGO MOEDA CORRENTE 
                                        Janela.Write("000000")

                                        'TIPO FORMAÇÃO VALOR
                                        Janela.Write("00")

                                        'MOTIVO BAIXA
                                        Janela.Write("00")

                                        'TIPO PAGAMENTO
                                        Janela.Write("0000000000000")

                                        'QTDE PARCELAS 
                                        Janela.Write("000000")

                                        'VALOR DESPESA COBRANÇA DEVIDAS 1a PARCELA
                                        Janela.Write("0000000000000")

                                        'VALOR ABATIMENTO
                                        Janela.Write("0000000000000")

                                        'VALOR DESPESA COBRANCA DEVIDAS 2a PARCELA
                                        Janela.Write("0000000000000")

                                    Else

                                        ' New-title line, used when neither instruction flag is
                                        ' "1". It follows the instruction line's opening, but the
                                        ' beneficiary field carries the agreement number instead
                                        ' of zeros.
                                        Janela.Write("1")
                                        Janela.Write("0000000000000000000")

                                        'BENEFICIARIO
                                        If .Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                            Janela.Write(Format(CDbl(Reg("NR_AGENCIA").Value), "0000"))
                                            Janela.Write(Format(CDbl(Reg("NR_CONVENIO").Value), "0000000"))
                                            Janela.Write(Space(6))
                                        Else
                                            s_Tabela = Utilidades.Preencher(Reg("NR_AGENCIA").Value, 10, False, False)
                                            Janela.Write(s_Tabela)
                                            Janela.Write(Format(CDbl(Reg("NR_CONVENIO").Value), "0000000"))
                                        End If

                                        ' A 25-character block, the same width as the instruction
                                        ' line's modality field (two blanks, twelve zeros, eleven
                                        ' blanks). It holds "CR", the launch code in 6 digits, the
                                        ' instalment in 6 digits, then 11 blanks. Launch 1234 and
                                        ' instalment 2 give CR001234000002.
                                        Janela.Write("CR" & Format(CDbl(.Fields("CD_LANCAMENTO").Value), "000000") & _
                                                     Format(CDbl(.Fields("NR_PARCELA").Value), "000000") & Space(11))

                                        'CÓDIGO SISTEMA
                                        Janela.Write("00000000")

                                        'CONTROLE PARTICIPANTE
                                        Dim Convenio_Utilizado_Nosso_Numero = CBool(Reg("X_GERANOSSONUMERO").Value)
                                        ' The same zero-or-number rule and check-digit build as in
                                        ' the instruction line.
                                        Banco_Emite_Boleto = CBool(.Fields("X_BANCO_EMITE_BOLETO").Value)
                                        If Convenio_Utilizado_Nosso_Numero = False AndAlso Banco_Emite_Boleto = True Then
                                            Janela.Write("000000000000")
                                        Else
                                            Janela.Write(Format(CDate(.Fields("DT_EMISSAO").Value), "yy") & CD_PREFIXO_BANCO_CORRESPONDENTE & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000"))
                                            ds_Base_Dac = Format(CDbl(Reg("NR_CARTEIRA").Value), "00") & Format(CDate(.Fields("DT_EMISSAO").Value), "yy") & CD_PREFIXO_BANCO_CORRESPONDENTE & Format(CDbl(.Fields("NR_NOSSO_NUMERO").Value), "000000")
                                            ds_Dac = Boleto.CN_DV(ds_Base_Dac, "237", False, 7)
                                            Janela.Write(ds_Dac)
                                        End If

                                        'CONTROLE 
                                        Janela.Write("0000000000")

                                        'IDENTIFICAÇÃO BOLETO
                                        If Reg("X_GERANOSSONUMERO").Value = True Then
                                            Janela.Write("2")
                                        Else
                                            Janela.Write("1")
                                        End If


                                        'TIPO DOCUMENTO 
                                        Janela.Write("N")

                                        'BRANCOS
                                        Janela.Write(Space(14))

                                        'CODIGO INSTRUCAO
                                        Janela.Write(Format(CDbl(Reg("CD_COMANDO").Value), "00"))

                                        'Nr.DOCUMENTO
                                        Janela.Write(Format(CDbl(.Fields("NR_DOCUMENTO").Value), "00000000") & Format(CDbl(.Fields("NR_PARCELA").Value), "00"))

                                        'VENCIMENTO [DDMMAA]
                                        Janela.Write(Format(CDate(.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                        'VALOR TÍTULO
                                        Janela.Write(Format(Int(.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                        Janela.Write("00000000")

                                        'ESPECIE CEDENTE
                                        Janela.Write(Format(CDbl(Reg("CD_ESPECIE").Value), "00"))

                                        'TIPO DE IDENTIFICAÇÃO DO CEDENTE
                                        Janela.Write("N")

                                        'DATA EMISSÃO
                                        Janela.Write(Format(.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                        'PRIMEIRA E SEGUNDA INSTRUÇÃO
                                        If IsNumeric(Reg("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                            ' The first instruction is written as two digits when
                                            ' numeric, else "00", so a null or text value keeps
                                            ' the width.
                                            Janela.Write(Format(CDbl(Reg("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                        Else
                                            Janela.Write("00")
                                        End If


                                        'OU
                                        If Reg("DS_PROTESTAR").Value = "S" Then
                                            ' When the agreement has protest set to "S", this
                                            ' row's protest days replace the second instruction:
                                            ' ds_Protestar "5" writes 05. Values must stay within
                                            ' 0–99 to fit two columns.
                                            Janela.Write(Format(CDbl(ds_Protestar), "00"))
                                        Else
                                            ' Without protest, the second instruction follows the
                                            ' same numeric-or-"00" rule as the first.
                                            If IsNumeric(Reg("CD_SEGUNDA_INSTRUCAO").Value) Then
                                                Janela.Write(Format(CDbl(Reg("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                            Else
                                                Janela.Write("00")
                                            End If
                                        End If

                                        'VALOR DE MORA/DIA
                                        Janela.Write(Format((.Fields("VL_SALDO").Value * CDbl(ds_Juros)), "0000000000000"))

                                        'DATA LIMITE P CONCESSÃO DESCONTO
                                        Janela.Write("000000")

                                        'VALOR DE DESCONTO
                                        Janela.Write("0000000000000")

                                        'VALOR IOF
                                        Janela.Write("0000000000000")

                                        'VALOR ABATIMENTO
                                        Janela.Write("0000000000000")


                                    End If

                                    'DADOS PARCELAS
                                    NR_CPFCNPJ_CLIENTE = Replace(.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                    ' Dots, slash and hyphen are stripped from the client
                                    ' CPF/CNPJ; the remaining digit count then picks the
                                    ' inscription type.
                                    NR_CPFCNPJ_CLIENTE = Replace(NR_CPFCNPJ_CLIENTE, "/", "")
                                    NR_CPFCNPJ_CLIENTE = Replace(NR_CPFCNPJ_CLIENTE, "-", "")


                                    'TIPO INSCRIÇÃO
                                    If Len(NR_CPFCNPJ_CLIENTE) = 14 Then
                                        ' Fourteen digits after stripping writes 02; any other
                                        ' length, including empty, writes 01.
                                        Janela.Write("02")
                                    Else
                                        Janela.Write("01")
                                    End If


                                    'INSCRIÇÃO
                                    Dim ds_Endereco_Cobranca As String
                                    Dim ds_Estado_Cobranca As String
                                    Dim ds_Bairro As String

                                    ' Reset on every row so a row with no address parts does not
                                    ' inherit the previous row's text.
                                    ds_Endereco = ""

                                    ' The billing address parts are used as a set when the billing
                                    ' street is present. Otherwise the main address fields are
                                    ' used, with the district appended. Each part is skipped when
                                    ' null, and the parts are joined by single spaces.
                                    If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            ds_Endereco = MetodosExtensao.RemoveAcentos(.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(.Fields("NR_NUMERO_COBRANCA").Value) Then
                                            ds_Endereco = ds_Endereco & " " & .Fields("NR_NUMERO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then ds_Endereco = ds_Endereco & " " & .Fields("DS_LETRA_COBRANCA").Value
                                        If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then ds_Endereco = ds_Endereco & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim)
                                        If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then ds_Bairro = ds_Endereco & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                    Else
                                        If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                                            ds_Endereco = MetodosExtensao.RemoveAcentos(.Fields("DS_ENDERECO").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(.Fields("NR_NUMERO").Value) Then
                                            ds_Endereco = ds_Endereco & " " & .Fields("NR_NUMERO").Value
                                        End If
                                        If Not IsDBNull(.Fields("DS_LETRA").Value) Then ds_Endereco = ds_Endereco & " " & .Fields("DS_LETRA").Value
                                        If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then ds_Endereco = ds_Endereco & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_COMPLEMENTO").Value.ToString.Trim)
                                        If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then ds_Endereco = ds_Endereco & " " & MetodosExtensao.RemoveAcentos(.Fields("DS_BAIRRO").Value.ToString.Trim)
                                        If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then ds_Bairro = MetodosExtensao.RemoveAcentos(.Fields("DS_BAIRRO").Value.ToString.Trim)
                                    End If
                                    ' Trimmed and cut to 40 characters, so a 52-character address
                                    ' keeps its first 40.
                                    ds_Endereco = Strings.Left(Trim(ds_Endereco), 40)

                                    'CIDADE E ESTADO COBRANCA
                                    If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                        ds_Endereco_Cobranca = Strings.Left(Trim(.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                        ds_Estado_Cobranca = .Fields("DS_UF_COBRANCA").Value
                                    Else
                                        ds_Endereco_Cobranca = Strings.Left(Trim(.Fields("DS_CIDADE").Value), 15)
                                        ds_Estado_Cobranca = .Fields("DS_UF").Value
                                    End If

                                    ' The billing CEP is used whenever it is present, a separate
                                    ' test from the city's. The hyphen is dropped, so 12345-678
                                    ' becomes 12345678; no padding to a fixed width is applied.
                                    If Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                                        NR_CEP = Replace(Trim(.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                    Else
                                        NR_CEP = Replace(Trim(.Fields("NR_CEP").Value), "-", "")
                                    End If

                                    ' Left-padded with zeros to 14, so an 11-digit CPF gets three
                                    ' leading zeros. A longer value is written whole.
                                    NR_CPFCNPJ_CLIENTE = NR_CPFCNPJ_CLIENTE.PadLeft(14, "0"c)
                                    Janela.Write(NR_CPFCNPJ_CLIENTE)

                                    'NOME SACADO
                                    If Len(.Fields("DS_ENTIDADE").Value) > 40 Then
                                        ' The payer name is cut or padded to 40 the same way as
                                        ' the branch name in the header.
                                        Janela.Write(Mid(MetodosExtensao.RemoveAcentos(.Fields("DS_ENTIDADE").Value.ToString), 1, 40))
                                    Else
                                        Janela.Write(MetodosExtensao.RemoveAcentos(.Fields("DS_ENTIDADE").Value.ToString) & Space(40 - Len(.Fields("DS_ENTIDADE").Value)))
                                    End If

                                    'ENDERECO 
                                    Janela.Write(String.Format("{0,-40}", Mid(ds_Endereco, 1, 40)))
                                    ' The address fills 40 columns left-aligned, followed by 12
                                    ' blanks.
                                    Janela.Write(Space(12))

                                    'CEP
                                    Janela.Write(NR_CEP)

                                    'BRANCOS
                                    Janela.Write(Space(1))


                                    'DADOS DO AVALISTA
                                    If IsNumeric(.Fields("CD_AVALISTA").Value) Then
                                        ' The guarantor block is 59 columns either way: 14 for the
                                        ' number (left-aligned and space-padded, unlike the
                                        ' client's zero padding), 2 for the type and 43 for the
                                        ' name. It is filled only when CD_AVALISTA is numeric.
                                        NR_CPFCNPJ_CLIENTE = Replace(.Fields("NR_CPFCNPJ_AVALISTA").Value, ".", "")
                                        NR_CPFCNPJ_CLIENTE = Replace(NR_CPFCNPJ_CLIENTE, "/", "")
                                        NR_CPFCNPJ_CLIENTE = Replace(NR_CPFCNPJ_CLIENTE, "-", "")

                                        'INSCRIÇÃO
                                        Janela.Write(String.Format("{0,-14}", Mid(NR_CPFCNPJ_CLIENTE, 1, 14)))

                                        'TIPO INSCRIÇÃO
                                        If Len(NR_CPFCNPJ_CLIENTE) = 14 Then
                                            ' Same 14-digit rule as for the client.
                                            Janela.Write("02")
                                        Else
                                            Janela.Write("01")
                                        End If

                                        'NOME DO AVALISTA
                                        Janela.Write(String.Format("{0,-43}", Mid(MetodosExtensao.RemoveAcentos(.Fields("DS_AVALISTA").Value.ToString), 1, 43)))
                                    Else
                                        ' With no guarantor, blanks and type 00 keep the same
                                        ' 59-column width.
                                        Janela.Write(Space(14))
                                        Janela.Write("00")
                                        Janela.Write(Space(43))
                                    End If

                                    ' The sequence closes each detail, so with three titles the
                                    ' details get 000002 to 000004.
                                    Janela.Write(Format(Seq, "000000") & vbNewLine) 'SEQUENCIA
                                    Seq = Seq + 1

                                    ' Advancing here is what ends Do Until .EOF; without it the
                                    ' loop would repeat the first row forever.
                                    .MoveNext()
                                Loop

                                ' Closed only in the branch where pending rows existed.
                                .Close()
                                TMP_Consulta = Nothing

                            End If
                        End With

                        'TRAILER /////////////////////////////////////////
                        Janela.Write("9")
                        ' The trailer is "9", 393 blanks and the sequence, for 400 columns. It is
                        ' written even with no pending titles, and then gets 000002. With n
                        ' details, its sequence is n+2.
                        Janela.Write(Space(393))
                        Janela.Write(Format(Seq, "000000") & vbNewLine)

                    End If

                    ' The agreement recordset stays open through the detail loop because its
                    ' fields are read on every row. It is closed only after the trailer.
                    .Close()
                    Reg = Nothing
                End With

                ' The file is closed before the counter and the titles are updated, so those
                ' updates follow only a completely written file.
                Janela.Close()

                frm_Principal.st_Status.Text = "Pronto."
                Application.DoEvents()

                ' Raises the stored remittance counter by one, matching the number already written
                ' in the header.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & txt_Convenio)

                ' Runs after the counter update. An exception here reaches the Catch with the file
                ' and the counter already final.
                Atualiza_Titulos_Gerados()


                MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception

                ' Closing the writer releases the file, but the partly written file stays on disk.
                ' When the failure came before them, neither the counter update nor
                ' Atualiza_Titulos_Gerados has run.
                Janela.Close()

                ' The message is extended with this method's name, obtained by reflection, and
                ' passed to the shared error handler with the form's name.
                Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End Try

        End If

    End Sub


End Class
