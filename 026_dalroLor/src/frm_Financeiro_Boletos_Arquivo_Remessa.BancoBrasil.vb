' Builds the 400-column remittance files for Banco do Brasil, for the cooperatives that use its
' layout, and for Banrisul. The Campo_* helpers turn values into fixed-width text, number, amount
' and date fields. Each layout gives Gerar_Arquivo_Remessa_400 two lambdas: one builds the header
' from the agreement record, the other builds a detail line from the agreement, the staged slip
' and the running sequence. The shared routine writes the header, one detail per staged slip and a
' trailer, appending a 6-digit sequence to every line. It raises NR_REMESSA and marks the titles
' only after the file has been written and closed.
Imports System.IO
Imports System.Text
Imports ADODB

''' <summary>
''' The 400-column remittances of Banco do Brasil (agreement of 7 digits, detail record 7), of the
''' cooperatives that use that same layout through it (Viacred, Cecred) and of Banrisul. Each reads
''' the agreement (SRE_FINANCEIRO_BOLETOS_CONVENIO) and this user's staged slips
''' (SRE_TMP_FINANCEIRO_BOLETOS_REMESSA), as Gera_Arquivo_Bradesco does, then raises NR_REMESSA and
''' calls Atualiza_Titulos_Gerados.
''' </summary>
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>Text left-aligned in a field: upper case, no accents, cut or padded with spaces.</summary>
    Private Function Campo_Texto_400(ByVal Valor As Object, ByVal Tamanho As Integer) As String
        ' Nothing and DBNull become an all-blank field; longer text is cut at the right, and "Rua"
        ' in 5 columns gives "RUA  ".
        Dim Texto As String = If(IsDBNull(Valor) OrElse Valor Is Nothing, "", UCase(RemoveAcentos(CStr(Valor))))
        Return Strings.Left(Texto, Tamanho).PadRight(Tamanho)
    End Function

    ''' <summary>Only the digits of the value, right-aligned and zero-filled in the field.</summary>
    Private Function Campo_Numero_400(ByVal Valor As Object, ByVal Tamanho As Integer) As String
        ' Right keeps the last digits when there are too many: "12.345-6" in 4 columns gives
        ' "3456", and an empty value gives all zeros.
        Dim Digitos As String = If(IsDBNull(Valor) OrElse Valor Is Nothing, "", New String(CStr(Valor).Where(Function(c) Char.IsDigit(c)).ToArray()))
        Return Strings.Right(Digitos.PadLeft(Tamanho, "0"c), Tamanho)
    End Function

    ''' <summary>An amount in cents, zero-filled: 12,34 in 13 columns gives 0000000001234.</summary>
    Private Function Campo_Valor_400(ByVal Valor As Object, ByVal Tamanho As Integer) As String
        ' Non-numeric input counts as zero; Math.Round rounds halves to even, so 0,125 becomes 12
        ' cents.
        Dim Numero As Double = If(IsNumeric(Valor), CDbl(Valor), 0)
        Return Format(Math.Round(Numero * 100), New String("0"c, Tamanho))
    End Function

    ''' <summary>A date as DDMMAA; zeros without one.</summary>
    Private Function Campo_Data_400(ByVal Valor As Object) As String
        Return If(IsDate(Valor), Format(CDate(Valor), "ddMMyy"), "000000")
    End Function

    ''' <summary>
    ''' Asks where to write the file (the agreement's DS_CAMINHO_REMESSA, else the Remessas folder)
    ''' and writes the lines the layout builds from the agreement and each staged slip.
    ''' </summary>
    Private Sub Gerar_Arquivo_Remessa_400(ByVal Cabecalho As Func(Of Recordset, String),
                                          ByVal Detalhe As Func(Of Recordset, Recordset, Integer, String))
        ' The agreement code is converted implicitly from the screen text, and it drives both the
        ' folder lookup and every query below.
        Dim Convenio As Long = txt_Convenio.Text
        ' The default name is CB followed by day, month and hour, two digits each; day 7, month 3,
        ' hour 14 gives CB070314.REM.
        Dim Dialogo As New SaveFileDialog With {
            .Title = "Arquivo Texto",
            .FileName = "CB" & Format(DatePart("d", Now), "00") & Format(DatePart("M", Now), "00") & Format(DatePart("h", Now), "00") & ".REM",
            .Filter = "Texto (*.txt) |*.txt"}

        Dim Caminho As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio, "", "")
        ' A blank path falls back to the Remessas folder beside the executable, which is created
        ' when missing so the dialog can open in it.
        If Trim(Caminho) = "" Then Caminho = My.Application.Info.DirectoryPath + "\Remessas"
        If Not Directory.Exists(Caminho) Then Directory.CreateDirectory(Caminho)
        Dialogo.InitialDirectory = Caminho

        ' Cancelling, or leaving the name empty, ends the routine before any file is written or
        ' any counter changes.
        If Dialogo.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse Trim(Dialogo.FileName) = "" Then Exit Sub

        ' False overwrites an existing file. ASCII encoding writes any non-ASCII character as '?',
        ' which is why the text fields pass through RemoveAcentos first.
        Dim Arquivo As New StreamWriter(Dialogo.FileName, False, Encoding.ASCII)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
            Application.DoEvents()

            Dim Rs_Convenio As Recordset = Executar_Consulta("SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = ?", Convenio)
            ' The StreamWriter has already created the file, so a missing agreement leaves an
            ' empty file on disk and the counter unchanged.
            If Rs_Convenio.EOF Then
                Rs_Convenio.Close()
                Arquivo.Close()
                MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Sequencia As Integer = 1
            ' The header always gets sequence 000001.
            Arquivo.Write(Cabecalho(Rs_Convenio) & Format(Sequencia, "000000") & vbNewLine)

            frm_Principal.st_Status.Text = "Aguarde... Exportando Boletos."
            Application.DoEvents()
            ' Only the current user's staged slips are exported, in the order the view returns
            ' them, since there is no ORDER BY.
            Dim Rs_Boletos As Recordset = Executar_Consulta("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))
            Do While Not Rs_Boletos.EOF
                ' The sequence is raised before each write, so the first detail line is 000002.
                Sequencia += 1
                Arquivo.Write(Detalhe(Rs_Convenio, Rs_Boletos, Sequencia) & Format(Sequencia, "000000") & vbNewLine)
                Rs_Boletos.MoveNext()
            Loop
            Rs_Boletos.Close()
            Rs_Convenio.Close()

            Sequencia += 1
            ' The trailer is "9" plus 393 spaces, 394 characters before the sequence; with three
            ' slips the header is 1, the details 2 to 4 and the trailer 5.
            Arquivo.Write("9" & Space(393) & Format(Sequencia, "000000") & vbNewLine)
            Arquivo.Close()

            ' The header wrote NR_REMESSA + 1, so raising the counter now makes the stored number
            ' match the file: a stored 41 gives 0000042 in the header and becomes 42.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Convenio)

            ' Marking the titles as generated happens only after the file and the counter are both
            ' done.
            Atualiza_Titulos_Gerados()

            MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On an error the file is closed, and neither NR_REMESSA nor the titles are updated.
            Arquivo.Close()
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The slip's multa, juros or protest setting of the entity when above zero, else the agreement's.</summary>
    Private Function Valor_Entidade_Convenio(ByVal Boleto As Recordset, ByVal Convenio As Recordset, ByVal Campo_Entidade As String, ByVal Campo_Convenio As String) As Double
        ' The entity's value wins only above zero, so zero or an empty value falls back to the
        ' agreement: entity 0 with agreement 2 gives 2, and a non-numeric agreement value gives 0.
        If IsNumeric(Boleto.Fields(Campo_Entidade).Value) AndAlso CDbl(Boleto.Fields(Campo_Entidade).Value) > 0 Then Return CDbl(Boleto.Fields(Campo_Entidade).Value)
        Return If(IsNumeric(Convenio.Fields(Campo_Convenio).Value), CDbl(Convenio.Fields(Campo_Convenio).Value), 0)
    End Function

    ''' <summary>The command of the slip: the agreement's write-off or due-date change command, else 01 (entry).</summary>
    Private Function Comando_Remessa_400(ByVal Boleto As Recordset) As String
        ' Or evaluates both flags. When both are "1", the first argument passed to
        ' GetCodigoOcorrencia is True, the write-off flag.
        If CStr(Boleto.Fields("X_GERAR_OCORRENCIA_BAIXA").Value) = "1" Or CStr(Boleto.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) = "1" Then
            Return GetCodigoOcorrencia(CStr(Boleto.Fields("X_GERAR_OCORRENCIA_BAIXA").Value) = "1", Boleto.Fields("NR_CONVENIO").Value)
        End If
        Return "01"
    End Function

    ''' <summary>
    ''' Banco do Brasil's 400-column remittance for an agreement of 7 digits. Ds_Banco names the bank
    ''' in the header; the bank code is the agreement's (NR_BANCO), so a cooperative that takes this
    ''' layout writes its own.
    ''' </summary>
    Private Sub Gera_Arquivo_BB(Optional ByVal Ds_Banco As String = "BANCODOBRASIL")
        ' BB header: agency and account, each with its check digit, the company name, the bank
        ' code, the server date, the next remittance number and the 7-digit agreement, 394
        ' characters in all. Detail line: record 7 and inscription type 02, then the slip data.
        ' Daily interest is balance × rate / 100 / 30, so 300,00 at 3% gives 0,30, written as
        ' 0000000000030. The payer type is 02 when the CPF/CNPJ has more than 11 significant
        ' digits, else 01.
        Gerar_Arquivo_Remessa_400(
            Function(Convenio) "01REMESSA01COBRANCA" & Space(7) &
                               Campo_Numero_400(Convenio.Fields("NR_AGENCIA").Value, 4) & Campo_Numero_400(Convenio.Fields("NR_AGENCIA_DV").Value, 1) &
                               Campo_Numero_400(Convenio.Fields("NR_CONTACORRENTE").Value, 8) & Campo_Numero_400(Convenio.Fields("NR_CONTACORRENTE_DV").Value, 1) &
                               "000000" & Campo_Texto_400(Convenio.Fields("DS_FILIAL").Value, 30) &
                               Campo_Numero_400(Convenio.Fields("NR_BANCO").Value, 3) & Campo_Texto_400(Ds_Banco, 15) &
                               Campo_Data_400(Busca_DataHora_Servidor(1)) & Campo_Numero_400(CDbl(Convenio.Fields("NR_REMESSA").Value) + 1, 7) & Space(22) &
                               Campo_Numero_400(Convenio.Fields("NR_CONVENIO").Value, 7) & Space(258),
            Function(Convenio, Boleto, Sequencia) "702" & Campo_Numero_400(Convenio.Fields("NR_CPFCNPJ_EMPRESA").Value, 14) &
                               Campo_Numero_400(Convenio.Fields("NR_AGENCIA").Value, 4) & Campo_Numero_400(Convenio.Fields("NR_AGENCIA_DV").Value, 1) &
                               Campo_Numero_400(Convenio.Fields("NR_CONTACORRENTE").Value, 8) & Campo_Numero_400(Convenio.Fields("NR_CONTACORRENTE_DV").Value, 1) &
                               Campo_Numero_400(Convenio.Fields("NR_CONVENIO").Value, 7) &
                               Campo_Texto_400(Boleto.Fields("CD_LANCAMENTO").Value & "/" & Boleto.Fields("NR_PARCELA").Value, 25) &
                               Campo_Numero_400(Convenio.Fields("NR_CONVENIO").Value, 7) & Campo_Numero_400(Boleto.Fields("NR_NOSSO_NUMERO").Value, 10) &
                               "0000" & Space(3) & " " & Space(3) & "000" & "0" & "000000" & Space(5) &
                               Campo_Numero_400(Convenio.Fields("NR_CARTEIRA").Value, 2) & Comando_Remessa_400(Boleto) &
                               Campo_Texto_400(Boleto.Fields("NR_DOCUMENTO").Value, 10) & Campo_Data_400(Boleto.Fields("DT_VENCIMENTO").Value) &
                               Campo_Valor_400(Boleto.Fields("VL_SALDO").Value, 13) & "001" & "0000" & " " &
                               Campo_Numero_400(Boleto.Fields("CD_ESPECIE").Value, 2) & "N" & Campo_Data_400(Boleto.Fields("DT_EMISSAO").Value) &
                               Campo_Numero_400(Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value, 2) & Campo_Numero_400(Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value, 2) &
                               Campo_Valor_400(CDbl(Boleto.Fields("VL_SALDO").Value) * Valor_Entidade_Convenio(Boleto, Convenio, "PR_JUROS_BOLETO_ENTIDADE", "PR_JUROS_BOLETO") / 100 / 30, 13) &
                               "000000" & Campo_Valor_400(0, 13) & Campo_Valor_400(0, 13) & Campo_Valor_400(0, 13) &
                               If(Len(Campo_Numero_400(Boleto.Fields("NR_CPFCNPJ_CLIENTE").Value, 14).TrimStart("0"c)) > 11, "02", "01") &
                               Campo_Numero_400(Boleto.Fields("NR_CPFCNPJ_CLIENTE").Value, 14) & Campo_Texto_400(Boleto.Fields("DS_ENTIDADE").Value, 37) & Space(3) &
                               Campo_Texto_400(Boleto.Fields("DS_ENDERECO").Value & " " & Boleto.Fields("NR_NUMERO").Value, 40) & Campo_Texto_400(Boleto.Fields("DS_BAIRRO").Value, 12) &
                               Campo_Numero_400(Boleto.Fields("NR_CEP").Value, 8) & Campo_Texto_400(Boleto.Fields("DS_CIDADE").Value, 15) & Campo_Texto_400(Boleto.Fields("DS_UF").Value, 2) &
                               Space(40) & Campo_Numero_400(Valor_Entidade_Convenio(Boleto, Convenio, "NR_DIAS_PROTESTO_ENTIDADE", "NR_DIAS_PROTESTO"), 2) & " ")
    End Sub

    ''' <summary>Viacred: Banco do Brasil's 400-column layout (its return is read as BB's record 7).</summary>
    Private Sub Gera_Arquivo_Viacred()
        Call Gera_Arquivo_BB("VIACREDI")
    End Sub

    ''' <summary>Cecred: Banco do Brasil's 400-column layout (its return is read as BB's record 7).</summary>
    Private Sub Gera_Arquivo_Cecred()
        Call Gera_Arquivo_BB("CECRED")
    End Sub

    ''' <summary>Banrisul's 400-column remittance: agency and beneficiary code (13 digits, NR_CONVENIO) identify the beneficiary.</summary>
    Private Sub Gera_Arquivo_Banrisul()
        ' Banrisul fixes bank code 041 in the header and writes no remittance number there. The
        ' interest field is 12 columns after a "0". The fine is the percentage times ten in 3
        ' digits, so 2% gives 020. The agreement's NR_CONVENIO fills 13 digits in both header and
        ' detail.
        Gerar_Arquivo_Remessa_400(
            Function(Convenio) "01REMESSA" & Space(17) & Campo_Numero_400(Convenio.Fields("NR_CONVENIO").Value, 13) & Space(7) &
                               Campo_Texto_400(Convenio.Fields("DS_FILIAL").Value, 30) & "041" & Campo_Texto_400("BANRISUL", 8) & Space(7) &
                               Campo_Data_400(Busca_DataHora_Servidor(1)) & Space(294),
            Function(Convenio, Boleto, Sequencia) "1" & Space(16) & Campo_Numero_400(Convenio.Fields("NR_CONVENIO").Value, 13) & Space(7) &
                               Campo_Texto_400(Boleto.Fields("CD_LANCAMENTO").Value & "/" & Boleto.Fields("NR_PARCELA").Value, 25) &
                               Campo_Numero_400(Boleto.Fields("NR_NOSSO_NUMERO").Value, 10) & Space(32) & Space(3) &
                               Campo_Numero_400(Convenio.Fields("NR_CARTEIRA").Value, 1) & Comando_Remessa_400(Boleto) &
                               Campo_Texto_400(Boleto.Fields("NR_DOCUMENTO").Value, 10) & Campo_Data_400(Boleto.Fields("DT_VENCIMENTO").Value) &
                               Campo_Valor_400(Boleto.Fields("VL_SALDO").Value, 13) & "041" & Space(5) &
                               Campo_Numero_400(Boleto.Fields("CD_ESPECIE").Value, 2) & "N" & Campo_Data_400(Boleto.Fields("DT_EMISSAO").Value) &
                               Campo_Numero_400(Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value, 2) & Campo_Numero_400(Boleto.Fields("CD_SEGUNDA_INSTRUCAO").Value, 2) &
                               "0" & Campo_Valor_400(CDbl(Boleto.Fields("VL_SALDO").Value) * Valor_Entidade_Convenio(Boleto, Convenio, "PR_JUROS_BOLETO_ENTIDADE", "PR_JUROS_BOLETO") / 100 / 30, 12) &
                               "000000" & Campo_Valor_400(0, 13) & Campo_Valor_400(0, 13) & Campo_Valor_400(0, 13) &
                               If(Len(Campo_Numero_400(Boleto.Fields("NR_CPFCNPJ_CLIENTE").Value, 14).TrimStart("0"c)) > 11, "02", "01") &
                               Campo_Numero_400(Boleto.Fields("NR_CPFCNPJ_CLIENTE").Value, 14) & Campo_Texto_400(Boleto.Fields("DS_ENTIDADE").Value, 35) & Space(5) &
                               Campo_Texto_400(Boleto.Fields("DS_ENDERECO").Value & " " & Boleto.Fields("NR_NUMERO").Value, 40) & Space(7) &
                               Campo_Numero_400(Valor_Entidade_Convenio(Boleto, Convenio, "PR_MULTA_BOLETO_ENTIDADE", "PR_MULTA_BOLETO") * 10, 3) & "00" &
                               Campo_Numero_400(Boleto.Fields("NR_CEP").Value, 8) & Campo_Texto_400(Boleto.Fields("DS_CIDADE").Value, 15) & Campo_Texto_400(Boleto.Fields("DS_UF").Value, 2) &
                               "0000" & " " & Campo_Valor_400(0, 13) & Campo_Numero_400(Valor_Entidade_Convenio(Boleto, Convenio, "NR_DIAS_PROTESTO_ENTIDADE", "NR_DIAS_PROTESTO"), 2) & Space(23))
    End Sub

End Class
