' Imports a financial payment file into a staging table and then lets the user pick and total the
' imported rows in a grid. ImportarDadosFinanceiro validates the form, clears this user's earlier
' staging rows and builds an ImportacaoFinanceira from the form fields. On success it inserts one
' row per parsed entry and keeps the cost breakdowns in DesdobramentosCustos. ObterContaContabil
' supplies an account when neither the entry nor the form gives one. The grid handlers commit
' checkbox edits at once, so the selection totals and LinhasSelecionadas read current values.
#Region " Imports "

Imports System.IO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados
#End Region

Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

#Region " Declarações "

    '   Privadas 

#End Region

#Region " Declarações das Procedures "

    ''' <summary>
    ''' Runs the whole import: validation, confirmation, staging cleanup, file parsing, inserts and
    ''' the optional grid reload. Any exception goes to Trata_Erros, so the user is never left with
    ''' an unhandled error.
    ''' </summary>
    Private Sub ImportarDadosFinanceiro()
        Dim importacao As New ImportacaoFinanceira

        ' Reset before validation. An early exit or a failed import therefore leaves an empty
        ' list, not the breakdowns from an earlier run.
        DesdobramentosCustos = New List(Of ImportacaoDesdobramentoCustos)
        Dim Registros_Manutencao As Object
        Try
            ' The checks run in order and stop at the first one that fails. The file is confirmed
            ' to exist before the user is asked to approve the import.
            If Not Valida_Campos_Obrigatorios_Importacao() Then
                Exit Sub
            ElseIf Trim(txt_Caminho_Arquivo.Text) = "" Then
                Exit Sub
            ElseIf Not File.Exists(txt_Caminho_Arquivo.Text) Then
                MsgBox("Arquivo Financeiro para Importação não Existe.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf MsgBox("Confirma Importar o Arquivo Financeiro " & Path.GetFileName(txt_Caminho_Arquivo.Text).ToString & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Scopes the delete to the current company, branch, user and import type. Other users'
            ' staging rows and other import types are kept, while this user's earlier rows of the
            ' same kind are replaced.
            Filtro = "(CD_EMPRESA = " & txt_Empresa.Text & ") AND (CD_FILIAL = " & txt_Filial.Text & ") AND (CD_USUARIO = " & Codigo_Usuario & ") AND (DS_TIPO_IMPORTACAO = '" & Lancamento.TipoDeBaixa.Tipo & "')"
            ConexaoBd.CnBanco.Execute("DELETE FROM TMP_IMPORTACAO_FINANCEIRA WHERE " & Filtro, Registros_Manutencao)

            ' DoEvents lets the status bar repaint before the long parsing and insert loop blocks
            ' the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Importando Dados do Arquivo."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)

            ' The first combo item maps to "CP" and any other item maps to "CR". Empty
            ' accounting-account and history fields become 0, and an empty cost-centre or
            ' management-account field also becomes 0.
            importacao = New ImportacaoFinanceira(Convert.ToInt32(txt_Empresa.Text), Convert.ToInt32(txt_Filial.Text), Convert.ToInt32(txt_Moeda.Text), Convert.ToInt32(txt_Conta_Corrente.Text), If(String.IsNullOrEmpty(txt_Conta_Contabil.Text), 0, Convert.ToInt32(txt_Conta_Contabil.Text)), If(String.IsNullOrEmpty(txt_Historico.Text), 0, Convert.ToInt32(txt_Historico.Text)), If(cmb_Tipo_Arquivo_Importacao.SelectedIndex = 0, "CP", "CR"), txt_Caminho_Arquivo.Text, If(txt_Centro_Custo.Text = "", 0, txt_Centro_Custo.Text), If(txt_Conta_Gerencial.Text = "", 0, txt_Conta_Gerencial.Text))

            ' Rows are written only when the parser reports that it finished. On a partial parse
            ' nothing is inserted, even though the earlier staging rows were already deleted.
            If importacao.ImportacaoFinalizada Then
                'Importação Finalizada Com Sucesso
                ' Efetuar a importação dos Dados Conforme Layout PDF
                For Each campos As DetalhamentoFinanceiro In importacao.Lancamentos
                    ' For each entry, a non-zero value on the entry wins over the form's value.
                    ' The accounting account falls back once more: entry value, then the form
                    ' value if above 0, then a lookup by CPF/CNPJ. For example, 0, 0 and no match
                    ' stores 0. Any comma in the amounts becomes a dot, so "12,50" is written as
                    ' 12.50. Dates are sent as yyyy-MM-dd with style 120, and embedded single
                    ' quotes are doubled.
                    ConexaoBd.CnBanco.Execute("INSERT INTO [dbo].[TMP_IMPORTACAO_FINANCEIRA]  " _
                                            & "([CD_EMPRESA] " _
                                            & " ,[CD_FILIAL] " _
                                            & " ,[CD_USUARIO] " _
                                            & " ,[NR_CPFCNPJ] " _
                                            & " ,[CD_MOEDA] " _
                                            & " ,[CD_CONTA_CORRENTE] " _
                                            & " ,[CD_HISTORICO_LANCAMENTO] " _
                                            & " ,[CD_CONTA_CONTABIL] " _
                                            & " ,[NR_DOCUMENTO] " _
                                            & " ,[NR_PARCELA] " _
                                            & " ,[VL_PAGAMENTO] " _
                                            & " ,[VL_JURO] " _
                                            & " ,[VL_DESCONTO] " _
                                            & " ,[DT_PAGAMENTO] " _
                                            & " ,[DS_OBS] " _
                                            & " ,[DS_TIPO_IMPORTACAO] " _
                                            & " ,[DT_IMPORTACAO] " _
                                            & " ,[DS_ESPECIE] " _
                                            & " ,[CD_IDENTIFICADOR] " _
                                            & " ,[CD_CENTRO_CUSTO] " _
                                            & " ,[CD_CONTA_GERENCIAL])     " _
                                            & " VALUES " _
                                            & " (" & importacao.Empresa & " " _
                                            & " ," & importacao.Filial & " " _
                                            & " ," & Codigo_Usuario & " " _
                                            & " ,'" & Replace(campos.NrCpfCnpj, "'", "''") & "' " _
                                            & " ," & importacao.Moeda & " " _
                                            & " ," & If(campos.ContaCorrente <> 0, campos.ContaCorrente, importacao.ContaCorrente) & " " _
                                            & " ," & If(campos.HistoricoContabil <> 0, campos.HistoricoContabil, importacao.HistoricoContabil) & " " _
                                            & " ," & If(campos.ContaContabil <> 0, campos.ContaContabil, If(importacao.ContaContabil > 0, importacao.ContaContabil, ObterContaContabil(cmb_Tipo_Arquivo_Importacao.SelectedIndex > 0, campos.NrCpfCnpj))) & " " _
                                            & " ,'" & Replace(campos.NrDocumento, "'", "''") & "' " _
                                            & " ," & campos.NrParcela & " " _
                                            & " ,'" & campos.VlPagamento.ToString.Replace(",", ".") & "' " _
                                            & " ,'" & campos.VlJuro.ToString.Replace(",", ".") & "' " _
                                            & " ,'" & campos.VlDesconto.ToString.Replace(",", ".") & "' " _
                                            & " , Convert(DATETIME,'" & campos.DtPagamento.ToString("yyyy-MM-dd") & "', 120) " _
                                            & " ,'" & Replace(importacao.OrigemImportacao, "'", "''") & "' " _
                                            & " ,'" & Replace(importacao.TipoLancamento, "'", "''") & "' " _
                                            & " ,GETDATE() " _
                                            & " ,'" & Replace(campos.Especie, "'", "''") & "' " _
                                            & " , " & campos.Identificador & " " _
                                            & " , " & importacao.CentroCusto & " " _
                                            & " , " & importacao.ContaGerencial & " " _
                                            & " )", Registros_Manutencao)

                Next
                ' Exposes the parser's cost breakdowns to the rest of the form only after every
                ' insert has run.
                DesdobramentosCustos = importacao.DesdobramentosCustos

                frm_Principal.st_Status.Text = "Pronto."
                If MsgBox("IMPORTAÇÃO REALIZADA COM SUCESSO!" & Environment.NewLine & "Deseja carregar as informações importadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Carrega_Grid()
                End If
            Else
                'Importação Não Finalizada
                MsgBox("IMPORTAÇÃO NÃO REALIZADA CORRETAMENTE! TENTE NOVAMENTE...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Falha na Importação."
            End If

            ' Reached on both the success and the failure branch, so the loading indicator started
            ' above is closed in either case.
            Procedures.Loading_Fim(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the first chart-of-accounts record for this CPF/CNPJ in the company typed on the
    ''' form. Attribute 1 is used for receivables and 2 for payables, matching the SelectedIndex
    ''' &gt; 0 test made by the caller. Returns 0 when there is no match, and the insert stores that
    ''' 0.
    ''' </summary>
    Private Function ObterContaContabil(isTituloAReceber As Boolean, cpfCnpj As String) As Integer
        Dim planoConta As Tabelas.PlanoConta = _contexto.BuscarTodosRegistros(Of Tabelas.PlanoConta)(Function(x) x.CpfCnpj = cpfCnpj _
                                                    And x.Atributo = If(isTituloAReceber, 1, 2) _
                                                    And x.CodigoEmpresa = Val(txt_Empresa.Text)).FirstOrDefault

        If planoConta Is Nothing Then
            Return 0
        End If

        Return planoConta.CodigoConta
    End Function

    ''' <summary>
    ''' Reports whether the combo has any selected item. It does not check which item is selected.
    ''' </summary>
    Private Function ValidaTipoImportacao(combo As ComboBox) As Boolean

        If IsNothing(combo.SelectedItem) Then

            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Flags each non-numeric required field on the shared error provider, then lets
    ''' Verifica_ErrorProvider decide the outcome. If an exception is caught, the function keeps its
    ''' default value False, so the import is abandoned.
    ''' </summary>
    Private Function Valida_Campos_Obrigatorios_Importacao() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Moeda.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' Moves focus to the flagged field so the user can correct it straight away.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Valida_Campos_Obrigatorios_Importacao = False
            Else
                Valida_Campos_Obrigatorios_Importacao = True
            End If
            Exit Function
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Shown when a search finds no staged rows, pointing the user back to the import step.
    ''' </summary>
    Public Sub NenhumRegistro()
        MsgBox("Nenhum Registro Localizado." & vbNewLine & "Verifique se seus dados foram importados corretamente.", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Forces any pending grid edit to finish, so that later reads of the checkbox cells see the
    ''' value the user just set.
    ''' </summary>
    Private Sub Prepara_Grid()
        Try
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                dgv_Pesquisa.EndEdit()
                Ds_Pesquisa.Tables(0).GetChanges()
            End If
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the rows that are both marked for import and flagged as located; rows with only one
    ''' of the two flags are left out. If an error occurs, the rows gathered so far are still
    ''' returned, so callers never receive Nothing.
    ''' </summary>
    Private Function LinhasSelecionadas() As List(Of DataGridViewRow)
        Dim resultado As New List(Of DataGridViewRow)
        Try
            Prepara_Grid()
            For Each LinhaGrid As DataGridViewRow In dgv_Pesquisa.Rows
                If Convert.ToBoolean(LinhaGrid.Cells("X_IMPORTAR").Value) And Convert.ToBoolean(LinhaGrid.Cells("X_LOCALIZADO").Value) Then
                    resultado.Add(LinhaGrid)
                End If
            Next
            LinhasSelecionadas = resultado
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            LinhasSelecionadas = resultado
        End Try
    End Function

    ''' <summary>
    ''' Builds the message from the layout chosen in tscb_Manual and the exception text, so the user
    ''' sees which layout file is missing and why.
    ''' </summary>
    Private Sub ArquivoPDFNaoLocalizado(ex As Exception)
        MsgBox("Arquivo não localizado. " & vbCrLf &
               "O Arquivo de Leiaute de Integração " & tscb_Manual.SelectedItem.ToString & " não foi localizado. " & ex.Message,
               MsgBoxStyle.Critical,
               My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Checkbox cells normally commit only when the cell loses focus. Committing here as soon as a
    ''' cell becomes dirty makes CellValueChanged fire right on the click.
    ''' </summary>
    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        If dgv_Pesquisa.IsCurrentCellDirty() Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the selection summary from scratch over every row whenever the import checkbox
    ''' column changes; changes in other columns are ignored.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = dgv_Pesquisa.Columns("X_IMPORTAR").Index Then
            Dim qtdTitulos As Integer = 0
            Dim vlSaldo As Decimal = 0
            Dim vlPagamento As Decimal = 0

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If Convert.ToBoolean(dgv_Pesquisa.Rows(i).Cells("X_IMPORTAR").Value) Then
                    qtdTitulos += 1
                    ' DBNull values count as zero. For example, two checked rows with balances
                    ' 100.50 and null and payments 50 and 25 give a count of 2, a balance of
                    ' 100.50 and a payment of 75.00.
                    vlSaldo = If(Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("VL_SALDO").Value), Convert.ToDouble(vlSaldo) + CDbl(dgv_Pesquisa.Rows(i).Cells("VL_SALDO").Value), Convert.ToDouble(vlSaldo))
                    vlPagamento = If(Not IsDBNull(dgv_Pesquisa.Rows(i).Cells("VL_PAGAMENTO").Value), Convert.ToDouble(vlPagamento) + CDbl(dgv_Pesquisa.Rows(i).Cells("VL_PAGAMENTO").Value), Convert.ToDouble(vlPagamento))
                End If
            Next

            lbl_Qtd_TitulosSelecionados.Text = qtdTitulos.ToString
            ' F2 shows two decimals using the current culture's decimal separator.
            lbl_Vl_Saldo_Selecionado.Text = vlSaldo.ToString("F2")
            lbl_Vl_Pagamento_Recebimento_Selecionado.Text = vlPagamento.ToString("F2")
        End If
    End Sub


#End Region


End Class
