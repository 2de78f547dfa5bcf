' Imports cost-split lines for the current entry from a semicolon-separated text file or from the
' "Desdobramento" sheet of an Excel workbook, and also handles the branch (filial) field's lookup
' link, focus hints and search button. The import first sums the percentages already in
' dgv_Detalhamento, then checks all incoming records (required fields, lookups and a 100% ceiling)
' before any is written. It then loads each record into the form's entry fields, saves it with
' Gravar(0) and calls Novo(2) before the next record. Finally it reloads the grid with
' Carrega_Grid_Itens. The branch handlers pass state to the opened forms through shared variables
' such as frm_Nome, frm_Chamou, Codigo_Pesquisado and txt_Provider.
Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a return type, so it returns Object: validation failures return False,
    ''' while success, the "already fully split" exit and a caught exception all end with the
    ''' default Nothing, because no path returns True.
    ''' </summary>
    Private Function ImportarDesdobramento(ByVal Ds_Arquivo As String)
        ' Nr_Total sums the text file's percentages, Nr_Total_Percentual_Novo sums the workbook's,
        ' and Nr_Total_Percentual holds what the grid already has.
        Dim Nr_Total As Double = 0.0
        Dim Nr_Total_Percentual_Novo As Double = 0.0
        Dim Nr_Total_Percentual As Double = 0.0
        Try

            ' Blank or whitespace-only paths stop here, before any file access. Loading_Fim is
            ' called so the loading indicator is left off.
            If String.IsNullOrWhiteSpace(Trim(Ds_Arquivo)) Then
                MsgBox("Arquivo de Importação do Desdobramento não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Return False
            End If


            'SE O LANÇAMENTO JÁ FOI TOTALMENTE DESDOBRADO, NÃO PERMITE O DESDOBRAMENTO
            For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                ' Adds up the NR_PERCENTUAL cell of every grid row, relying on implicit conversion
                ' of the cell value to Double.
                Nr_Total_Percentual += dgv_Detalhamento.Rows(i).Cells("NR_PERCENTUAL").Value

            Next

            ' Only an exact total of 100 stops the import here. A grid total such as 60 continues,
            ' and the checks further down then limit the new percentages to 40.
            If Nr_Total_Percentual = 100 Then
                MsgBox("O lançamento já atingiu o valor máximo de desdobramento!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Function
            End If

            st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Lets the form repaint the status text before the file is read, which blocks the UI
            ' thread.
            Application.DoEvents()

            ' The test ignores case, so a name ending in ".CSV" is also read as text.
            If Ds_Arquivo.IndexOf(".csv", StringComparison.OrdinalIgnoreCase) >= 0 Then
                'IMPORTAÇÃO ANTIGA
                Loading_Inicia(False)

                ' Every line is treated as a data record, with no header skip. Fields by position:
                ' 0 management account, 1 cost center, 2 vehicle, 3 project, 4 employee, 5 entry
                ' date, 6 competence date, 7 payment date, 8 percentage, 9 cost value.
                Dim ReadAllLines() As String = IO.File.ReadAllLines(Ds_Arquivo, System.Text.Encoding.UTF7)

                ' Per-record holders, filled in the third pass and cleared at the end of each
                ' iteration.
                Dim Nr_Conta_Gerencial As String = String.Empty
                Dim Nr_Centro_Custo As String = String.Empty
                Dim Nr_Veiculo As String = String.Empty
                Dim Nr_Obra As String = String.Empty
                Dim Nr_Colaborador As String = String.Empty
                Dim Dt_Lancamento As String = String.Empty
                Dim Dt_Competencia As String = String.Empty
                Dim Dt_Pagamento As String = String.Empty
                Dim Nr_Percentual As String = String.Empty
                Dim Nr_Vlr_Custo As String = String.Empty

                ' First pass only sums column 8, so the ceiling checks below run before any
                ' row-by-row validation.
                For Each vbLine As String In ReadAllLines
                    Dim Colunas() As String = Split(vbLine.ToString, ";")
                    ' A line with fewer than nine fields raises an index exception here, which the
                    ' outer Catch reports through Trata_Erros.
                    Nr_Total += Funcoes.ToDouble(Colunas(8), 0)
                Next
                ' Example: two lines with 50 and 60 give 110, which is rejected even when the grid
                ' is empty.
                If Nr_Total > 100 Then
                    MsgBox("O percentual a desdobrar não pode ser maior que 100,00%!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' Example: grid total 30 with a file total of 80 gives 110 and is rejected; 30
                ' plus 70 reaches exactly 100 and passes.
                If Nr_Total_Percentual + Nr_Total > 100 Then
                    MsgBox(String.Format("O Percentual já desdobrado{0} + Percentual à desdobrar {1} não pode ser maior que 100,00%!", Nr_Total_Percentual, Nr_Total), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If

                ' Second pass validates every line before the third pass writes anything, so a bad
                ' line near the end prevents the whole file from being saved.
                For Each vbLine As String In ReadAllLines
                    Dim Colunas() As String = Split(vbLine.ToString, ";")
                    ' OrElse short-circuits, so CDbl only runs on text that IsNumeric accepted. A
                    ' center code of 0 counts as missing.
                    If Not IsNumeric(Colunas(1).ToString) OrElse CDbl(Colunas(1).ToString) = 0 Then
                        MsgBox("O Centro de Custo precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If
                    ' The center must exist for the company in Codigo_Empresa, be active and be of
                    ' type 'A'. The field text is placed into the SQL as written.
                    If Not retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} And CD_EMPRESA = {1} And X_ATIVO = 1 And X_TIPO_CONTA = 'A' ", Colunas(1).ToString, Codigo_Empresa), False, False) Then
                        MsgBox(String.Format("Não foi possível localizar o centro de custo: {0} verifique o cadastro!", Colunas(1).ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If
                    ' ValidarContaGerencial reads the textbox, so the account is copied there
                    ' first; a blank account is passed as an empty string.
                    txt_Conta_Gerencial.Text = If(String.IsNullOrWhiteSpace(Trim(Colunas(0))), String.Empty, Colunas(0))
                    If Not ValidarContaGerencial() Then
                        Return False
                    End If

                    ' Entry and competence dates must parse as dates. The payment date in column 7
                    ' is not required at this stage.
                    If Not IsDate(Colunas(5).ToString) Then
                        MsgBox("A Data de Lançamento precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If
                    If Not IsDate(Colunas(6).ToString) Then
                        MsgBox("A data de competência precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If

                    ' The percentage must be numeric and strictly positive; zero or a negative
                    ' value rejects the file.
                    If Not IsNumeric(Colunas(8).ToString) OrElse Funcoes.ToDouble(Colunas(8), 0) <= 0 Then
                        MsgBox("O Percentual de rateio precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If

                Next

                ' Third pass writes the records. Because the holders are reset after each record,
                ' a blank field stays empty rather than inheriting the previous line's value.
                For Each vbLine As String In ReadAllLines
                    Dim Colunas() As String = Split(vbLine, ";")


                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(0))) Then
                        Nr_Conta_Gerencial = Colunas(0)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(1))) Then
                        Nr_Centro_Custo = Colunas(1)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(2))) Then
                        Nr_Veiculo = Colunas(2)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(3))) Then
                        Nr_Obra = Colunas(3)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(4))) Then
                        Nr_Colaborador = Colunas(4)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(5))) Then
                        Dt_Lancamento = Colunas(5)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(6))) Then
                        Dt_Competencia = Colunas(6)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(7))) Then
                        Dt_Pagamento = Colunas(7)
                    End If
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(8))) Then
                        Nr_Percentual = Colunas(8)
                    End If
                    ' Reading column 9 requires at least ten fields per line; a shorter line
                    ' throws here and is reported by the outer Catch.
                    If Not String.IsNullOrWhiteSpace(Trim(Colunas(9))) Then
                        Nr_Vlr_Custo = Colunas(9)
                    End If

                    ' The account is checked again through the textbox, because
                    ' ValidarContaGerencial reads it from there before Gravar saves.
                    txt_Conta_Gerencial.Text = Nr_Conta_Gerencial.ToString
                    If Not ValidarContaGerencial() Then
                        Return False
                    End If

                    If Not IsDate(Dt_Lancamento.ToString) Then
                        MsgBox("A data de lançamento precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    Else
                        ' The entry date goes into the field as typed, while the competence date
                        ' below is reformatted to month and year only.
                        txt_DtLancamento.Text = Dt_Lancamento.ToString
                    End If

                    If Not IsDate(Dt_Competencia.ToString) Then
                        MsgBox("A data de competência precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    Else
                        ' CDate parses with the current culture, and Format keeps just "MM/yyyy"
                        ' of the result.
                        txt_DtCompetencia.Text = Format(CDate(Dt_Competencia.ToString), "MM/yyyy")
                    End If

                    If Not IsNumeric(Nr_Percentual.ToString) OrElse CDbl(Nr_Percentual.ToString) <= 0 Then
                        MsgBox("O Percentual de rateio precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    Else
                        txt_NrPercentual.Text = Nr_Percentual.ToString
                    End If

                    If Not IsNumeric(Nr_Centro_Custo.ToString) OrElse CDbl(Nr_Centro_Custo.ToString) = 0 Then
                        MsgBox("O Centro de Custo precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    Else
                        If Not retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} And CD_EMPRESA = {1} And X_ATIVO = 1 And X_TIPO_CONTA = 'A' ", Nr_Centro_Custo.ToString, Codigo_Empresa), False, False) Then
                            MsgBox(String.Format("Não foi possível localizar o centro de custo: {0} verifique o cadastro!", Nr_Centro_Custo.ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Else
                            txt_Centro_Custo.Text = Nr_Centro_Custo.ToString
                            ' Passing an empty message to Provider_Erro clears any error icon left
                            ' on the cost-center field.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If

                    ' Vehicle, project and employee are optional: each is copied only when numeric
                    ' and found in its table; otherwise that field is not touched by this record.
                    If IsNumeric(Nr_Veiculo.ToString) Then
                        If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = {0} AND (X_ATIVO = 1)", Nr_Veiculo.ToString), False, False) Then
                            txt_Veiculo.Text = Nr_Veiculo.ToString
                        End If
                    End If

                    If IsNumeric(Nr_Obra.ToString) Then
                        If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_OBRAS WHERE CD_OBRA = {0}", Nr_Obra.ToString), False, False) Then
                            txt_Obra.Text = Nr_Obra.ToString
                        End If
                    End If
                    If IsNumeric(Nr_Colaborador.ToString) Then
                        ' Only entities flagged as employees (X_FUNCIONARIO = 1) are accepted as
                        ' the employee.
                        If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = {0}) AND (X_FUNCIONARIO = 1) ", Nr_Colaborador), False, False) Then
                            txt_Colaborador.Text = Nr_Colaborador.ToString
                        End If
                    End If
                    ' The payment date is optional and is only copied when it parses as a date.
                    If IsDate(Dt_Pagamento.ToString) Then
                        txt_DtPagamento.Text = Dt_Pagamento.ToString
                    End If

                    ' A missing, non-numeric or zero cost is derived from the percentage. For
                    ' example, 25% of an ed_VlTotal of 2000 gives 25 * 2000 / 100 = 500, using
                    ' implicit string-to-number conversion.
                    If Not IsNumeric(Nr_Vlr_Custo.ToString) OrElse CDbl(Nr_Vlr_Custo.ToString) = 0 Then
                        txt_VlCusto.Text = Nr_Percentual * ed_VlTotal.Text / 100
                    Else
                        ' An explicit non-zero cost is used as given, converted with CDec before
                        ' being shown in the field.
                        txt_VlCusto.Text = CDec(Nr_Vlr_Custo)
                    End If

                    ' Gravar(0) saves the fields just loaded as one split item, and Novo(2) runs
                    ' before the next record is loaded into the same fields.
                    Gravar(0)
                    Novo(2)

                    ' Clears the holders so the next line's blank fields start empty.
                    Nr_Conta_Gerencial = String.Empty
                    Nr_Centro_Custo = String.Empty
                    Nr_Veiculo = String.Empty
                    Nr_Obra = String.Empty
                    Nr_Colaborador = String.Empty
                    Dt_Lancamento = String.Empty
                    Dt_Competencia = String.Empty
                    Dt_Pagamento = String.Empty
                    Nr_Percentual = String.Empty
                    Nr_Vlr_Custo = String.Empty
                Next
                Loading_Fim(False)
                MsgBox("Importação Executada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                ' Reloading the grid shows the new items, and a later import's opening sum then
                ' includes them.
                Carrega_Grid_Itens()

            Else
                'IMPORTAÇÃO NOVA
                Dim strQuery As New Text.StringBuilder
                Dim ds As New DataSet
                Dim bsImport As New BindingSource
                ' The Jet 4.0 provider with "Excel 8.0" opens the workbook as a database, so
                ' sheets are queried like tables.
                Dim conexao As OleDb.OleDbConnection = New OleDb.OleDbConnection(String.Format("Provider=Microsoft.Jet.OleDb.4.0;data source={0};Extended Properties=Excel 8.0;", Ds_Arquivo))
                Dim da As New OleDb.OleDbDataAdapter

                conexao.Open()

                Dim cmd As New OleDb.OleDbCommand
                cmd.CommandType = CommandType.Text
                ' Rows where the account, center and entry date are all null are skipped, so
                ' trailing empty sheet rows do not count as records. The column names come from
                ' the sheet's header row.
                cmd.CommandText = "Select * From [Desdobramento$] Where CONTA_GERENCIAL IS NOT NULL OR CENTRO_CUSTO IS NOT NULL OR DT_LANCAMENTO IS NOT NULL "
                cmd.Connection = conexao
                da.SelectCommand = cmd
                ' The Finally block disposes the command, adapter and connection, so the workbook
                ' is released even if Fill fails.
                Try
                    da.Fill(ds, 0)
                Finally
                    cmd.Dispose()
                    da.Dispose()
                    conexao.Dispose()
                End Try
                bsImport.DataSource = ds

                st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
                Application.DoEvents()

                'APENAS VALIDAÇÕES
                Loading_Inicia(False)
                ' Validation-only pass over every sheet row. It reads the rows through
                ' ds.Tables(0). Unlike the text branch, it does not check the management account.
                For Reg As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0).Rows(Reg)

                        If Not IsNumeric(.Item("CENTRO_CUSTO").ToString) OrElse CDbl(.Item("CENTRO_CUSTO").ToString) = 0 Then
                            MsgBox("O Centro de Custo precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If
                        If Not retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} And CD_EMPRESA = {1} And X_ATIVO = 1 And X_TIPO_CONTA = 'A' ", .Item("CENTRO_CUSTO").ToString, Codigo_Empresa), False, False) Then
                            MsgBox(String.Format("Não foi possível localizar o centro de custo: {0} verifique o cadastro!", .Item("CENTRO_CUSTO").ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If

                        If Not IsDate(.Item("DT_LANCAMENTO").ToString) Then
                            MsgBox("A Data de Lançamento precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If
                        If Not IsDate(.Item("DT_COMPETENCIA").ToString) Then
                            MsgBox("A data de competência precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If

                        If Not IsNumeric(.Item("PERCENTUAL").ToString) OrElse Funcoes.ToDouble(.Item("PERCENTUAL").ToString, 0) <= 0 Then
                            MsgBox("O Percentual de rateio precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        End If
                    End With
                    ' The percentage is summed only after the row passed its checks, so the total
                    ' is built from positive values.
                    Nr_Total_Percentual_Novo += Funcoes.ToDouble(ds.Tables(0).Rows(Reg).Item("PERCENTUAL").ToString, 0)
                Next
                ' The same two ceilings as the text branch: the sheet's own total, then the sheet
                ' total plus what the grid already holds.
                If Nr_Total_Percentual_Novo > 100 Then
                    MsgBox("O percentual a desdobrar não pode ser maior que 100,00%!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If
                If Nr_Total_Percentual + Nr_Total_Percentual_Novo > 100 Then
                    MsgBox(String.Format("O Percentual já desdobrado{0} + Percentual à desdobrar {1} não pode ser maior que 100,00%!", Nr_Total_Percentual, Nr_Total_Percentual_Novo), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                End If


                For Reg As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0).Rows(Reg)

                        st_Status.Text = "Aguarde... Gravando Desdobramento. "
                        Application.DoEvents()

                        ' The account is copied only when numeric and active in the company's
                        ' management chart. Otherwise the row is still saved, and the textbox
                        ' keeps whatever it held.
                        If IsNumeric(Trim(.Item("CONTA_GERENCIAL").ToString)) AndAlso retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1", Trim(.Item("CONTA_GERENCIAL").ToString), Codigo_Empresa), False, False) Then
                            txt_Conta_Gerencial.Text = .Item("CONTA_GERENCIAL").ToString
                        End If

                        If Not IsDate(.Item("DT_LANCAMENTO").ToString) Then
                            MsgBox("A data de lançamento precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Else
                            txt_DtLancamento.Text = .Item("DT_LANCAMENTO").ToString
                        End If

                        ' The payment date is optional here as well.
                        If IsDate(.Item("DT_PAGAMENTO").ToString) Then
                            txt_DtPagamento.Text = .Item("DT_PAGAMENTO").ToString
                        End If

                        If Not IsDate(.Item("DT_COMPETENCIA").ToString) Then
                            MsgBox("A data de competência precisa ser informada em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Else
                            ' Only month and year of the competence date are kept, as in the text
                            ' branch.
                            txt_DtCompetencia.Text = Format(CDate(.Item("DT_COMPETENCIA").ToString), "MM/yyyy")
                        End If

                        If Not IsNumeric(.Item("PERCENTUAL").ToString) OrElse CDbl(.Item("PERCENTUAL").ToString) <= 0 Then
                            MsgBox("O Percentual de rateio precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Else
                            txt_NrPercentual.Text = .Item("PERCENTUAL").ToString
                        End If

                        If Not IsNumeric(.Item("CENTRO_CUSTO").ToString) OrElse CDbl(.Item("CENTRO_CUSTO").ToString) = 0 Then
                            MsgBox("O Centro de Custo precisa ser informado em todos os registros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Else
                            If Not retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} And CD_EMPRESA = {1} And X_ATIVO = 1 And X_TIPO_CONTA = 'A' ", .Item("CENTRO_CUSTO").ToString, Codigo_Empresa), False, False) Then
                                MsgBox(String.Format("Não foi possível localizar o centro de custo: {0} verifique o cadastro!", .Item("CENTRO_CUSTO").ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Return False
                            Else
                                txt_Centro_Custo.Text = .Item("CENTRO_CUSTO").ToString
                                ' Clears any error icon left on the cost-center field once the
                                ' center is accepted.
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If

                        ' Optional vehicle, project and employee follow the same rule as the text
                        ' branch: they are filled only when numeric and found.
                        If IsNumeric(.Item("VEICULO").ToString) Then
                            If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = {0} AND (X_ATIVO = 1)", .Item("VEICULO").ToString), False, False) Then
                                txt_Veiculo.Text = .Item("VEICULO").ToString
                            End If
                        End If

                        If IsNumeric(.Item("OBRA").ToString) Then
                            If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_OBRAS WHERE CD_OBRA = {0}", .Item("OBRA").ToString), False, False) Then
                                txt_Obra.Text = .Item("OBRA").ToString
                            End If
                        End If
                        If IsNumeric(.Item("COLABORADOR").ToString) Then
                            If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = {0}) AND (X_FUNCIONARIO = 1) ", .Item("COLABORADOR").ToString), False, False) Then
                                txt_Colaborador.Text = .Item("COLABORADOR").ToString
                            End If
                        End If

                        ' A non-numeric VL_CUSTO is computed as percentage times ed_VlTotal over
                        ' 100. A numeric zero is kept as-is here, whereas the text branch
                        ' recalculates a zero cost.
                        If Not IsNumeric(.Item("VL_CUSTO").ToString) Then
                            txt_VlCusto.Text = txt_NrPercentual.Text * ed_VlTotal.Text / 100
                        Else
                            txt_VlCusto.Text = .Item("VL_CUSTO").ToString
                        End If

                        ' Each row is saved with Gravar(0), followed by Novo(2), exactly as in the
                        ' text branch.
                        Gravar(0)
                        Novo(2)

                    End With
                Next
                Loading_Fim(False)
                MsgBox("Importação Executada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                Carrega_Grid_Itens()
            End If


        Catch ex As Exception
            ' The message shown by Trata_Erros includes this method's name, taken by reflection.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit, including the early Return False paths, so the loading indicator
            ' never stays on.
            Loading_Fim(False)
        End Try

    End Function

    ''' <summary>
    ''' Opens the branch registration form modally, passing the caller through the shared frm_Nome
    ''' and frm_Chamou variables.
    ''' </summary>
    Private Sub lkbFilial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbFilial.LinkClicked
        Try
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            If IsNumeric(txt_Filial.Text) Then
                ' Codigo_Pesquisado is set only for numeric text; otherwise it keeps whatever
                ' value it already had.
                Codigo_Pesquisado = CLng(txt_Filial.Text)
            End If
            ' The field's current error text is saved, so it can be restored after the modal form
            ' closes.
            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Filial))
            CentraMDIFilho_Modal(frm_Filial)

            ' When the field text equals txt_DescCampo after the modal closes, the error saved
            ' before opening is put back on the field.
            If txt_Filial.Text = txt_DescCampo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, txt_Provider, ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' ComFocus receives the hint text for the branch code while the field has focus; SemFocus
        ' below undoes it on leaving.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome tells the search form which form asked for it before frm_PesqFilial is
            ' shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
