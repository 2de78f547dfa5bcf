' Exports accounts-payable DDA data to a fixed-width ASCII file, after checking that the form's
' required fields are filled. Three ADO recordsets on CnBanco feed the file in a fixed order. The
' first row of the first query supplies the file header. The second query decides whether a batch
' header, the detail lines and a batch trailer are written, and the third query's rows become the
' detail lines. A line counter and a running sum of installment values are shared between the
' detail loop and the trailers. The TreeView, status label and progress bar report progress, and
' the recordsets are closed in Finally whatever the outcome.
Imports ADODB
Imports System.IO
Partial Public Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads every input from form controls. Writes the file at the chosen
    ''' folder plus the generated name, replacing any existing file with that name.
    ''' </summary>
    Private Sub Exportar_DDA_Itau()

        ' A failing check marks its control through Provider_Erro instead of leaving, so every
        ' missing field is flagged before the single check below.
        If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "O campo Empresa é obrigatório.")
        If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(ErrorProvider, txt_Filial, "O campo Filial é obrigatório.")
        If txt_Caminho_Arquivo.Text = "" Then Call Provider_Erro(ErrorProvider, txt_Caminho_Arquivo, "O campo Origem é obrigatório.")
        If Not IsNumeric(txt_Conta_Corrente.Text) Then Call Provider_Erro(ErrorProvider, txt_Conta_Corrente, "O campo Conta Corrente é obrigatório.")
        If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(ErrorProvider, txt_Carteira, "O campo Carteira é obrigatório.")
        If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, "O campo Data Final é obrigatório.")
        ' Verifica_ErrorProvider decides whether any control was flagged. If so, the user is
        ' warned, focus moves to a flagged control and nothing is written. txt_DtInicial is not
        ' among these checks, yet the CDate calls below need it to hold a date.
        If Verifica_ErrorProvider(Me, ErrorProvider) Then
            MsgBox("Existem campos obrigatórios não preenchidos. Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(ErrorProvider, Me)
            Exit Sub
        End If

        ' The tree is rebuilt on each run, starting with a label node and a blank node; later
        ' steps append result or error lines below them.
        TreeView.Nodes.Clear()
        Dim Dir_anterior As New TreeNode
        Dir_anterior = TreeView.Nodes.Add("Pasta de destino:")
        TreeView.SelectedNode = Dir_anterior
        Dim no As TreeNode
        no = TreeView.Nodes.Add("")

        Dim Texto_Arquivo As String = String.Empty
        Dim Vetor_Filtro_DDA As String = String.Empty
        Dim Vetor_Instrucao As String = String.Empty
        Dim CPF_CNPJ_Formatado As String = String.Empty
        Dim Setor_Beneficiario As String = String.Empty
        ' Valor_Total holds a running sum as text and must start as "0" so that the first CDbl
        ' conversion succeeds.
        Dim Valor_Total As String = "0"
        Dim Valor_Parcela_Formatado As String = "0"
        Dim Agencia_Formatada As String
        Dim Conta_Formatada As String
        Dim Dia_Exportacao As Date = txt_DtFinal.Text
        Dim Codigo_Dia As String
        ' Day and month of the final date: day 5 of month 3 gives "0503". This code starts every
        ' record and appears in the file name.
        Codigo_Dia = Format(Dia_Exportacao, "ddMM")
        Codigo_Dia = Codigo_Dia.PadLeft(4, CChar("0"))

        ' Name pattern: "DDADDA", Codigo_Dia, "341", the four-digit year and the two-digit month
        ' of the initial date, then ".PAG".
        Dim Nome_Arquivo As String = "DDADDA" & Codigo_Dia & "341" & _
                                     Year(CDate(txt_DtInicial.Text)) & Format(Month(CDate(txt_DtInicial.Text)), "00") & ".PAG"

        Dim Caminho As String = txt_Caminho_Arquivo.Text & "\" & Nome_Arquivo
        ' Append is False, so an existing file is overwritten. ASCII encoding turns characters
        ' outside ASCII, such as accented letters, into "?". Because this line is outside the Try,
        ' a failure to open the path goes to the caller and not to the Catch below.
        Dim Arquivo As New StreamWriter(Caminho, False, System.Text.Encoding.ASCII)


        ' Filter shared by the header and batch queries: Tabela.Ag_Numero must equal the
        ' current-account text, and the company and branch must match. The values are pasted into
        ' the SQL text, which is why the numeric checks above matter.
        Vetor_Filtro_DDA = " And Tabela.Ag_Numero = '" & txt_Conta_Corrente.Text & _
        "' And Tabela.Empresa = " & txt_Empresa.Text & _
        " And Tabela.Filial = " & txt_Filial.Text & ")"

        ' Detail filter: company, branch, a due date between the initial and final dates, and DDA
        ' different from 1. The dates are quoted in MM/dd/yyyy form whatever the user's culture.
        Vetor_Instrucao = " And Tabela.Empresa = " & txt_Empresa.Text & _
        " And Tabela.Filial = " & txt_Filial.Text & _
        " And (Tabela.Dt_Vencimento >= " & Chr(39) & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & Chr(39) & _
        " And Tabela.Dt_Vencimento <= " & Chr(39) & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & Chr(39) & ") And Tabela.DDA <> 1 "


        ' One recordset per record level: Rst_Cp for the file header, Rst_Parcelas for the batch
        ' header and Rst_Cp_DA for the detail lines.
        Dim Rst_Cp As New Recordset
        Dim Rst_Parcelas As New Recordset
        Dim Rst_Cp_DA As New Recordset

        Try
            ProgressBar.Value = 0
            ' Loading_Inicia is paired with Loading_Fim on both the success path and in the Catch.
            Call Loading_Inicia()


            ' Client-side cursors make RecordCount reliable. The row checks and the progress bar
            ' maximum both depend on it.
            Rst_Cp.ActiveConnection = CnBanco
            Rst_Cp.CursorLocation = CursorLocationEnum.adUseClient

            Rst_Parcelas.ActiveConnection = CnBanco
            Rst_Parcelas.CursorLocation = CursorLocationEnum.adUseClient

            Rst_Cp_DA.ActiveConnection = CnBanco
            Rst_Cp_DA.CursorLocation = CursorLocationEnum.adUseClient

            ' Lote_Linha numbers detail lines from 1. After the loop it equals the detail count
            ' plus one, and both trailers print that value.
            Dim Lote_Linha As Long = 1
            Dim Id_Lote As String = String.Empty

            With Rst_Cp
                ' State 1 is adStateOpen, so the recordset is closed before it is reopened.
                If .State = 1 Then .Close()
                st_Status.Text = "Gerando as instruções do arquivo. Aguarde...."
                ' DoEvents lets the form repaint the status text before the blocking query runs.
                Application.DoEvents()
                Texto_Arquivo = "SELECT TABELA.*, " & _
                                "(SELECT FO.FO_RAZAO_SOCIAL FROM FORNECEDORES FO WHERE FO.FO_COD_FORNEC = TABELA.FO_COD_FORNEC) AS NM_Fornecedor " & _
                                "FROM (" & Vetor_Filtro_DDA & ")"

                ' Arguments 2 and 1 are adOpenDynamic and adLockReadOnly; with a client-side
                ' cursor ADO returns a static snapshot.
                .Open(Texto_Arquivo, , 2, 1)
                Texto_Arquivo = String.Empty

                ' With no rows, the header, batch and detail sections are all skipped, but the
                ' file trailer below is still written, giving a one-line file.
                If .RecordCount > 0 Then

                    ' File header. Fields come from the current row only, which is the first row
                    ' returned; later rows have no effect on it.
                    Arquivo.Write("011") ' indicador 
                    Arquivo.Write(Codigo_Dia) 'Codigo/data de geração
                    Arquivo.Write("0") ' Preenchimento 
                    Arquivo.Write(Space(6)) ' Identificação da Empresa
                    Arquivo.Write("00")
                    Arquivo.Write(" ")
                    ' Dots and hyphens are removed from the supplier name. It is neither cut nor
                    ' padded, so its width follows the data.
                    Arquivo.Write(Replace(Replace(Replace(CStr(.Fields("NM_Fornecedor").Value), ".", "", 1, , CompareMethod.Binary), ".", "", 1, , CompareMethod.Binary), "-", "", 1, , CompareMethod.Binary)) ' Identificação Sacador Avalista 1
                    Arquivo.Write(Space(20))  'inscrição Sacador Avalista
                    ' Agency number and digit are joined, then zero-padded to 5. PadLeft never
                    ' shortens, so a longer value widens the line.
                    Agencia_Formatada = .Fields("Ag_Numero").Value & .Fields("Ag_Digito").Value
                    Arquivo.Write(Agencia_Formatada.PadLeft(5, CChar("0")))  ' Agencia
                    Arquivo.Write(Space(1))
                    Conta_Formatada = .Fields("Cc_Numero").Value & .Fields("Cc_Digito").Value
                    Arquivo.Write(Conta_Formatada.PadLeft(12, CChar("0"))) 'Conta + Conta_Dv
                    Arquivo.Write(Space(1))
                    Arquivo.Write(Space(1))  'uso exclusivo Itau
                    ' Mid followed by PadRight gives exactly 30 characters: longer names are cut
                    ' and shorter ones are padded with spaces.
                    Arquivo.Write(Mid(CStr(.Fields("Es_Razao_Social").Value), 1, 30).PadRight(30)) ' Nome da Empresa
                    Arquivo.Write(Mid(CStr(.Fields("Ag_Banco").Value), 1, 30).PadRight(30)) ' Nome do banco
                    Arquivo.Write(Space(10))  'Uso Exclusivo Itau
                    Arquivo.Write("1")
                    Arquivo.Write(Format(CDate(txt_DtInicial.Text), "ddMMyy"))
                    ' The generation time comes from Busca_DataHora_Servidor, not from the local
                    ' clock.
                    Arquivo.Write(Format(Busca_DataHora_Servidor(3), "HHmmss"))
                    Arquivo.Write("000000")
                    Arquivo.Write("00000")
                    Arquivo.Write(Space(69))
                    Arquivo.WriteLine()

                    ' The batch query uses the same filter. What matters is whether it returns
                    ' rows, and the first row's fields for the batch header.
                    With Rst_Parcelas
                        If .State = 1 Then .Close()
                        st_Status.Text = "Gerando as instruções do arquivo. Aguarde...."
                        Application.DoEvents()

                        Texto_Arquivo = "SELECT Tabela.*, " & _
                                        "Ag.Banco AS Ag_Banco, Ag.Cc_Digito AS Ag_Digito, " & _
                                        "Ag.Numero AS Ag_Numero, Ag.Cc_Numero AS Cc_Numero, " & _
                                        "FO.FO_RAZAO_SOCIAL As NM_Fornecedor, " & _
                                        "Co.Co_Carteira AS Carteira, " & _
                                        "EM.Es_Razao_Social, FI.Fi_Nome_Filial, " & _
                                        "CO.Co_Tipo As Co_Setor " & _
                                        "FROM (" & Vetor_Filtro_DDA & ")"

                        .Open(Texto_Arquivo, , 2, 1)
                        Texto_Arquivo = String.Empty

                        If .RecordCount > 0 Then

                            Arquivo.Write("011") ' indicador 
                            Arquivo.Write(Codigo_Dia) 'Codigo/data de geração
                            Arquivo.Write("1") ' Preenchimento 
                            Arquivo.Write("01") ' Identificação da Empresa
                            Arquivo.Write("03")
                            ' Takes the first two characters of the payment-form combo's text.
                            Arquivo.Write(Mid(cmb_Ind_FormaPagamento.Text, 1, 2)) ' Identificação Sacador Avalista
                            Arquivo.Write("17") ' CNPJ identificação Sacador Avalista
                            Arquivo.Write(Space(1)) ' CNPJ identificação Sacador Avalista
                            Arquivo.Write(" ")
                            Arquivo.Write(Replace(Replace(Replace(CStr(.Fields("NM_Fornecedor").Value), ".", "", 1, , CompareMethod.Binary), ".", "", 1, , CompareMethod.Binary), "-", "", 1, , CompareMethod.Binary))
                            Arquivo.Write(Space(4))
                            Arquivo.Write(Space(16))  'Agencia
                            Agencia_Formatada = .Fields("Ag_Numero").Value & .Fields("Ag_Digito").Value
                            Arquivo.Write(Agencia_Formatada.PadLeft(5, CChar("0"))) 'Agencia
                            Arquivo.Write(Space(1))
                            Conta_Formatada = .Fields("Cc_Numero").Value & .Fields("Cc_Digito").Value
                            Arquivo.Write(Conta_Formatada.PadLeft(12, CChar("0"))) 'Conta + Conta_Dv
                            Arquivo.Write(Space(1))
                            Arquivo.Write(Space(1))
                            ' Mid caps each text field in this record: 30 characters for the
                            ' company and branch names, 5 for the bank, 15 for the city, 20 for
                            ' the district and 8 for the street.
                            Arquivo.Write(String.Format("{0: ##############################}", Mid(CStr(.Fields("Es_Razao_Social").Value), 1, 30))) ' Nome da Empresa
                            Arquivo.Write(Space(30))
                            Arquivo.Write(Space(10))  'Uso Exclusivo Itau
                            Arquivo.Write(String.Format("{0: ##############################}", Mid(CStr(.Fields("Fi_Nome_Filial").Value), 1, 30))) ' Nome da filial
                            Arquivo.Write(String.Format("{0: ##########}", Mid(CStr(.Fields("Ag_Banco").Value), 1, 5)))
                            Arquivo.Write(String.Format("{0: ###############}", Mid(CStr(.Fields("Es_Cidade").Value), 1, 15)))
                            Arquivo.Write(String.Format("{0: ####################}", Mid(CStr(.Fields("Es_Bairro").Value), 1, 20)))
                            ' Dots are stripped from the street name before it is cut to 8
                            ' characters.
                            Arquivo.Write(String.Format("{0: ########}", Mid(Replace(CStr(.Fields("Es_Logradouro").Value), ".", "", 1, , CompareMethod.Binary), 1, 8)))
                            ' The street number is written as stored, with no padding.
                            Arquivo.Write(.Fields("Es_Numero").Value)
                            Arquivo.Write(Space(8))
                            Arquivo.Write(Space(10))
                            Arquivo.WriteLine()

                            With Rst_Cp_DA
                                If .State = 1 Then .Close()
                                st_Status.Text = "Gerando as instruções do arquivo para a carteira " & lbl_Carteira.Text & ". Aguarde...."
                                Application.DoEvents()
                                ' Detail rows: the Vetor_Instrucao result is aliased as Tabela and
                                ' combined with the accounts whose Co_Carteira equals the typed
                                ' portfolio number.
                                Texto_Arquivo = "SELECT Tabela.*, " & _
                                            "Ag.Banco AS Ag_Banco, Ag.Cc_Digito AS Ag_Digito, " & _
                                            "Ag.Numero AS Ag_Numero, Ag.Cc_Numero AS Cc_Numero, " & _
                                            "FO.FO_RAZAO_SOCIAL As NM_Fornecedor, " & _
                                            "Co.Co_Carteira AS Carteira, " & _
                                            "EM.Es_Razao_Social, FI.Fi_Nome_Filial, " & _
                                            "CO.Co_Tipo As Co_Setor " & _
                                            "FROM (" & Vetor_Instrucao & ") AS Tabela, " & _
                                            "(SELECT * FROM Contas Where Co_Carteira = " & txt_Carteira.Text & ")"

                                .Open(Texto_Arquivo, , 2, 1)
                                Texto_Arquivo = String.Empty

                                If .RecordCount > 0 Then
                                    ' The maximum equals the row count and the value rises by one
                                    ' per row, so the bar ends exactly full.
                                    ProgressBar.Maximum = .RecordCount
                                    Do While Not .EOF
                                        Arquivo.Write("011") ' indicador
                                        Arquivo.Write(Codigo_Dia) 'Codigo/data de geração
                                        Arquivo.Write(" 7") ' Preenchimento
                                        ' Position of the detail line within the file, in five
                                        ' digits: the first row writes "00001".
                                        Arquivo.Write(Format(CDbl(Lote_Linha), "00000")) ' Identificação da Instrução
                                        Arquivo.Write("00") 'Codigo de Registrador
                                        Arquivo.Write(Space(3)) 'Codigo das Instruções / Alterações
                                        Arquivo.Write(" ")
                                        Arquivo.Write(.Fields("Ch_Key").Value) 'Identificação da Empresa
                                        ' The company and branch codes are concatenated, then
                                        ' zero-padded to 20 characters.
                                        Id_Lote = .Fields("Empresa").Value & .Fields("Filial").Value
                                        Arquivo.Write(Id_Lote.PadLeft(20, CChar("0"))) 'CNPJ da Filial da Empresa
                                        Arquivo.Write(Mid(CStr(.Fields("Nm_Fornecedor").Value), 1, 30).PadRight(30)) ' Nome fornecedor
                                        ' Only the first 8 characters of the stored CPF/CNPJ are
                                        ' used, trimmed and then zero-padded to 20.
                                        CPF_CNPJ_Formatado = Trim(Mid(CStr(.Fields("FO_cnpj_cpf").Value), 1, 8))
                                        Arquivo.Write(String.Format("{0: ####################}", CPF_CNPJ_Formatado.PadLeft(20, CChar("0")))) 'CNPJ 
                                        Arquivo.Write(Format(CDate(.Fields("Dt_Vencimento").Value), "ddMMyy")) 'Vencimento
                                        Arquivo.Write("      ")
                                        Arquivo.Write("00") ' Codigo Moeda
                                        ' The running total is stored as text and converted with
                                        ' the current culture on each pass; the batch trailer
                                        ' formats it once at the end.
                                        Valor_Total = CStr(CDbl(Valor_Total) + CDbl(.Fields("Valor_Parcela").Value))

                                        ' Amount in cents without a separator: 1234.5 becomes
                                        ' "1234.50", then "123450", then "000000000123450" after
                                        ' padding to 15. Invariant culture guarantees that the
                                        ' separator removed is a dot.
                                        Valor_Parcela_Formatado = Replace(CDbl(.Fields("Valor_Parcela").Value).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".", "", 1, , CompareMethod.Binary)
                                        Arquivo.Write(Valor_Parcela_Formatado.PadLeft(15, CChar("0"))) 'Valor Documento
                                        Arquivo.Write(Space(15)) 'Valor Juros
                                        Arquivo.Write(Space(5)) 'Data desconto
                                        Arquivo.Write(Space(8)) 'Data Multa
                                        Arquivo.Write(Space(15)) 'Valor Multa
                                        Arquivo.Write(Space(18)) ' Outras Despesas
                                        Arquivo.Write(Space(2))
                                        Arquivo.Write(Space(6))
                                        ' Dots and hyphens are removed from Co_Setor before it is
                                        ' zero-padded to 14.
                                        Setor_Beneficiario = Replace(Replace(Replace(CStr(.Fields("Co_Setor").Value), ".", "", 1, , CompareMethod.Binary), ".", "", 1, , CompareMethod.Binary), "-", "", 1, , CompareMethod.Binary)
                                        Arquivo.Write(Setor_Beneficiario.PadLeft(14, CChar("0"))) 'Numero Documento
                                        Arquivo.Write(Space(2)) 'Data desconto
                                        Arquivo.Write("30") ' Codigo do conta Cliente
                                        Arquivo.Write(Space(5))
                                        Arquivo.Write(Space(1)) 'Natureza Recebimento
                                        Arquivo.Write(Space(10))
                                        Arquivo.WriteLine()
                                        ' Advanced only after a line is complete, so the count
                                        ' stays in step with the lines written.
                                        Lote_Linha = Lote_Linha + 1
                                        ProgressBar.Value = ProgressBar.Value + 1
                                        .MoveNext()
                                    Loop
                                End If
                            End With


                            ' Trailler da parcela (todas as parcelas)

                            Arquivo.Write("011") ' indicador
                            ' Batch trailer, written even when the detail query returned no rows.
                            Arquivo.Write(Codigo_Dia) 'Codigo/data de geração
                            Arquivo.Write("99999999") ' Constante "99999999"
                            Arquivo.Write(Space(9)) 'Brancos
                            ' With three detail rows, Lote_Linha is 4 here and is printed as
                            ' "00000004".
                            Arquivo.Write(Format(CDbl(Lote_Linha), "00000000")) ' Sequência
                            ' Applies the same cents conversion used for each installment to the
                            ' accumulated total.
                            Valor_Total = Replace(CDbl(Valor_Total).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ".", "", 1, , CompareMethod.Binary)
                            Arquivo.Write(Valor_Total.PadLeft(15, CChar("0"))) 'Valor Total
                            Arquivo.Write("000000")
                            Arquivo.Write(Space(171)) 'Brancos
                            Arquivo.Write(Space(10))
                            Arquivo.WriteLine()

                        End If
                    End With
                End If

                ' The file trailer is written whenever the header query opened, with or without
                ' rows. With no detail lines, lote_Total is "1".
                Dim lote_Total As String = CStr(Lote_Linha)

                Arquivo.Write("011") ' indicador
                Arquivo.Write(Codigo_Dia) 'Codigo/data de geração
                Arquivo.Write("99999999") ' Constante "99999999"
                Arquivo.Write(Space(9)) 'Brancos
                ' Fixed sequence value for the file trailer.
                Arquivo.Write("000099") ' Sequência
                Arquivo.Write(lote_Total.PadLeft(6, CChar("0")))
                Arquivo.Write(Space(211)) 'Brancos
                Arquivo.WriteLine()

                ' Closing flushes the buffered text to disk. Without it the file could be left
                ' incomplete.
                Arquivo.Close()
            End With

            With TreeView
                ' Success messages are appended below the nodes added at the start, and each new
                ' node is selected so it stays visible.
                no = .Nodes.Add("")
                .SelectedNode = no

                no = .Nodes.Add("Foram transferidas para o arquivo " & txt_Caminho_Arquivo.Text & "\" & Nome_Arquivo)
                .SelectedNode = no

                no = .Nodes.Add("Importação concluída.")
                .SelectedNode = no
            End With

            Call Loading_Fim()

            ' Final notice asking the user to check the destination folder.
            Dim Mensagem As MsgBoxResult = MsgBox("Termo de Verificação. Certifique-se de que a Pasta de destino " & _
                                                  "agora contém todos os documentos DDA emitidos.", _
                                                  MsgBoxStyle.Information, My.Application.Info.Title)

            st_Status.Text = "Importação do arquivos DDA concluída."
            Application.DoEvents()

        Catch ex As Exception
            ' The error is shown in the tree and not rethrown. The loading indicator ends and the
            ' file is closed, which leaves the lines already written on disk.
            no = TreeView.Nodes.Add("Houve um erro durante a importação dos arquivos. Erro: " & ex.Message)
            TreeView.SelectedNode = no
            Call Loading_Fim()
            Arquivo.Close()
        Finally
            ' Runs on success and on failure. Each recordset is closed only if it is still open,
            ' since a failed Open leaves it closed.
            If Rst_Cp.State = 1 Then Rst_Cp.Close()
            If Rst_Parcelas.State = 1 Then Rst_Parcelas.Close()
            If Rst_Cp_DA.State = 1 Then Rst_Cp_DA.Close()
        End Try

    End Sub


End Class
