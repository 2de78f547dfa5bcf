' Settles receivable installments from a bank return file already loaded into dgv_Titulos when the
' import button is clicked. After checking the form totals and four required codes, it either
' hands the whole job to _servicoRetorno, when one exists, or walks the grid rows itself. For each
' eligible row the manual path finds the launch and installment, asks Validar_Situacao and
' Baixar_Titulo whether to settle, and inserts a settlement row whose amounts depend on the bank.
' It may then run accounting, grouped-title interest, credit limit and cost-center steps, flag the
' row in TMP_FINANCEIRO_BOLETOS_RETORNO, and reload the grid so lbl_NrBaixados feeds the closing
' message.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Exportacoes.Retorno
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text


Imports Newtonsoft.Json
Imports Mivorio.ViaCep
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form


    Private Sub btn_Importar_Retorno_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Retorno.Click
        Try

            ' The label text is converted implicitly to a number for this comparison; text that
            ' cannot convert raises an exception, which the outer Catch sends to Trata_Erros.
            If lbl_VlSaldo_Receber.Text <= 0 Then
                MsgBox("Valor do Saldo a Receber Referente aos Títulos igual a Zero.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If lbl_NrLocalizados.Text <= 0 Then
                MsgBox("Nenhum Título foi Localizado Referente ao Arquivo de Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return
            End If

            ' None of these four checks returns early. Each one only registers an error on the
            ' shared ErrorProvider, so the single check below can report every invalid field at
            ' once.
            If Not IsNumeric(txt_Convenio.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.")
            End If

            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente é Obrigatório.")
            End If

            If Not IsNumeric(txt_Historico.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.")
            End If

            If Not IsNumeric(txt_Moeda.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "O Código da Moeda é Obrigatório.")
            End If

            ' Verifica_ErrorProvider inspects the errors gathered above, and Seta_Foco_Erro moves
            ' focus to a flagged control before the click is abandoned.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo Retorno?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The loading indicator starts before the branch, so both the service path and the
            ' manual path end it with Loading_Fim.
            Loading_Inicia(False)

            ' When a return service is present, it settles the titles on its own and the method
            ' returns here; none of the grid loop below runs in that case.
            If _servicoRetorno IsNot Nothing Then
                Call _servicoRetorno.BaixarTitulos(CInt(txt_Moeda.Text), Nothing)

                Loading_Fim(False)

                Carrega_Grid()

                ' The summary comes from the service's own title list, not from the grid. For
                ' example, two settled titles paid 50 and 70 show a value of 120 and a count of 2.
                Dim titulosBaixados = _servicoRetorno.RetornarTitulos().Where(Function(x) x.Baixado)

                If titulosBaixados.Count > 0 Then
                    Dim msg As New StringBuilder()

                    msg.AppendLine(String.Format("Valor de Títulos Baixados: {0}", titulosBaixados.Sum(Function(x) x.ValorPago)))
                    msg.AppendLine(String.Format("Número de Títulos Baixado: {0}", titulosBaixados.Count))

                    MsgBox(msg.ToString, MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Nenhum Título foi Baixado.", MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                Return

            End If

            Dim X_Conta_Corrente_Desconto As String
            Dim Nr_Conta_Corrente As String = txt_Conta_Corrente.Text
            Dim Cod_Conta_CTB As String = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Desconto."

            ' DoEvents lets the status bar repaint during this synchronous work; it is repeated
            ' after each status change below.
            Application.DoEvents()

            ' The discount current account belongs to the agreement typed in txt_Convenio. It
            ' replaces the normal account only for rows marked X_DESCONTADO, and only when the
            ' value is numeric.
            X_Conta_Corrente_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CORRENTE_DESCONTO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta CTB Conta Corrente."

            Application.DoEvents()

            Call Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CTB", "TBL_FINANCEIRO_CONTA_CORRENTE", "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")")

            Dim Nr_Conta_CTB As String
            Dim Nr_Item_Baixa As String = ""
            ' This running total is declared as a String but is updated with numeric additions
            ' through implicit conversion. For example, "0" plus a payment of 100.5 stores 100.5.
            ' The final message formats it.
            Dim Vl_Cred_Ctb_Total As String = 0
            Dim Vl_Cred_Bco As String
            Dim Cod_Conta_CTB_Empresa As String = ""
            Dim DT_Pagto As String = ""
            Dim Cod_Filial_Baixa As String = ""
            Dim colCentroCustoBaixa As New Centro_Custo_Baixa
            Dim NR_Parcelas As String = ""
            Dim COD_LANCAMENTO_ORIGINAL As String = ""
            Dim Vl_Juros_Outras_Parc_Ag As String = ""
            Dim Sql As String = ""

            ' This client-side recordset is opened and closed again each time the grouped-title
            ' interest entry is written further down.
            Dim Rst_Provisao As New Recordset
            Rst_Provisao.ActiveConnection = CnBanco
            Rst_Provisao.CursorLocation = CursorLocationEnum.adUseClient

            ' info is late-bound, so NumeroBanco and CNAB are resolved at run time. Those two
            ' values choose every bank-specific branch in the loop.
            Dim info As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaInformacoesConvenio())

            Dim Cod_Convenio As String
            Dim Vl_Cod_Aux_Baixado_Retorno_Banco As String = ""

            For Itens As Integer = 0 To dgv_Titulos.RowCount - 1 Step 1

                Dim codRetornoBanco As String = dgv_Titulos.Rows(Itens).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value

                Dim motivoRetornoBanco As String = dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value

                Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()

                Cod_Convenio = lbl_Convenio.Text

                ' Only digits are kept from both codes before they go to the validators. For
                ' example, "06 AB" becomes "06".
                codRetornoBanco = New String(codRetornoBanco.Where(Function(c) "0123456789".Contains(c)).ToArray())
                motivoRetornoBanco = New String(motivoRetornoBanco.Where(Function(c) "0123456789".Contains(c)).ToArray())

                ' Vl_Cod_Aux_Baixado_Retorno_Banco is a comma-joined list of CD_RETORNO_BANCO
                ' values that failed the check below. Once a value is in the list, later rows with
                ' the same value bypass the validator and go on to processing.
                If Not Vl_Cod_Aux_Baixado_Retorno_Banco.Split(",").Contains(dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value) Then
                    ' When NumeroBanco is 5 and CNAB is 1, a row that fails
                    ' ValidarBancoSantanderCnab400 has its code recorded and is skipped entirely.
                    ' It is not selected, deselected or advanced in Bs_Titulos.
                    If (info.NumeroBanco = 5 AndAlso info.CNAB = 1 AndAlso Not ValidarBancoSantanderCnab400(Itens)) Then
                        Vl_Cod_Aux_Baixado_Retorno_Banco = Vl_Cod_Aux_Baixado_Retorno_Banco & "," & dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value

                        Continue For
                    End If
                End If

                ' The CNAB-specific validators are applied only when NumeroBanco is 0. CNAB 1 uses
                ' the digit-only motive and occurrence codes, and CNAB 2 uses the row alone. Rows
                ' from other banks always enter. A rejected row also skips the deselection and
                ' Bs_Titulos.MoveNext at the end of this block.
                If Not (info.NumeroBanco = 0 AndAlso ((info.CNAB = 1 AndAlso Not ValidarBancoDoBrasilCnab400(Itens, motivoRetornoBanco, codRetornoBanco)) OrElse (info.CNAB = 2 AndAlso Not ValidarBancoDoBrasilCnab240(Itens)))) Then
                    Vl_Juros_Outras_Parc_Ag = 0
                    ' Selecting the row highlights the title being processed; it is deselected at
                    ' the end of the block.
                    dgv_Titulos.Rows(Itens).Selected = True

                    Application.DoEvents()

                    ' A row is considered only if it has a valid credit date, was located in
                    ' receivables ("Sim"), and is not already settled ("Não"). Because And is
                    ' used, all three cells are read even when an earlier test fails.
                    If IsDate(dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value) And dgv_Titulos.Rows(Itens).Cells("X_LOCALIZADO").Value = "Sim" And dgv_Titulos.Rows(Itens).Cells("X_BAIXADO").Value = "Não" Then
                        ' A row is settled when it has a positive paid value or CD_RETORNO_BANCO
                        ' equals 9, and it is not a grouped boleto. Any other row falls to the
                        ' Else branch below.
                        If (CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) > 0 OrElse dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value = 9) And dgv_Titulos.Rows(Itens).Cells("X_BOLETO_AGRUPADO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
                            Application.DoEvents()

                            Dim _cdLancamento As String = dgv_Titulos.Rows(Itens).Cells("CD_LANCAMENTO").Value
                            Dim _nrParcela As String = dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value
                            Dim _cdNotaFaturamento As String = ""

                            If Not IsNothing(dgv_Titulos.Rows(Itens).Cells("CD_NOTA_FATURAMENTO").Value) Then
                                _cdNotaFaturamento = dgv_Titulos.Rows(Itens).Cells("CD_NOTA_FATURAMENTO").Value
                            End If

                            ' If the grid lacks the launch or installment, both are looked up by
                            ' nosso número within the typed agreement. A lookup with no match
                            ' resets both to "0". A missing or non-positive nosso número leaves
                            ' the values from the grid unchanged.
                            If _cdLancamento = "0" Or _nrParcela = "0" Then
                                If IsNumeric(dgv_Titulos.Rows(Itens).Cells("NR_NOSSO_NUMERO").Value) AndAlso dgv_Titulos.Rows(Itens).Cells("NR_NOSSO_NUMERO").Value > 0 Then
                                    Dim rs As New Recordset
                                    rs.ActiveConnection = CnBanco
                                    rs.CursorLocation = CursorLocationEnum.adUseClient
                                    Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_NOTA_FATURAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE NR_NOSSO_NUMERO = " & dgv_Titulos.Rows(Itens).Cells("NR_NOSSO_NUMERO").Value & " AND CD_CONVENIO = " & txt_Convenio.Text
                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , rs, Sql)
                                    Sql = ""

                                    If rs.RecordCount > 0 Then
                                        _cdLancamento = rs("CD_LANCAMENTO").Value

                                        If Not IsDBNull(rs("CD_NOTA_FATURAMENTO").Value) Then
                                            _cdNotaFaturamento = rs("CD_NOTA_FATURAMENTO").Value
                                        End If

                                        _nrParcela = rs("NR_PARCELA").Value
                                    Else
                                        _cdLancamento = "0"
                                        _nrParcela = "0"
                                    End If

                                    rs.Close()
                                    rs = Nothing
                                End If

                            End If

                            ' Validar_Situacao receives the return code together with the resolved
                            ' identifiers, and it runs before Baixar_Titulo decides whether this
                            ' row is settled.
                            Call Validar_Situacao(dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value, _cdLancamento, _nrParcela)

                            frm_Principal.st_Status.Text = "Aguarde... Verificando Saldo."

                            Application.DoEvents()

                            If Baixar_Titulo(dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value) Then

                                ' For NumeroBanco 5, the discount and interest from the file
                                ' overwrite the existing settlement rows. These updates use the
                                ' grid's CD_LANCAMENTO and NR_PARCELA, not the resolved values.
                                ' The comma is replaced so a value such as 12,5 is written as 12.5
                                ' in the SQL.
                                If info.NumeroBanco = 5 Then

                                    Dim rst As New ADODB.Recordset

                                    rst.ActiveConnection = CnBanco
                                    rst.CursorLocation = CursorLocationEnum.adUseClient

                                    If dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value > 0 Then
                                        Call CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET VL_DESCONTO = {Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value), ",", ".")} WHERE CD_LANCAMENTO = {dgv_Titulos.Rows(Itens).Cells("CD_LANCAMENTO").Value} AND NR_PARCELA = {dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value}")
                                    End If

                                    If dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value > 0 Then
                                        Call CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET VL_JURO = {Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value), ",", ".")} WHERE CD_LANCAMENTO = {dgv_Titulos.Rows(Itens).Cells("CD_LANCAMENTO").Value} AND NR_PARCELA = {dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value}")
                                    End If

                                    ' The SUBSTRING with start 0 and length 3 yields the first two
                                    ' characters of the trimmed occurrence. Entries beginning with
                                    ' "96" are therefore not marked. An occurrence shorter than
                                    ' two characters becomes an empty string and is marked. A NULL
                                    ' occurrence compares as unknown and is left alone.
                                    If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & _cdLancamento & " AND NR_PARCELA = " & _nrParcela) > 0 Then

                                        Call CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_BOLETOS_RETORNO SET X_BAIXADO = 1 , VL_SALDO = 0 WHERE SUBSTRING(ltrim(rtrim(DS_IDENTIFICACAO_OCORRENCIA)),0,(case when LEN(ltrim(rtrim(DS_IDENTIFICACAO_OCORRENCIA))) < 2 or DS_IDENTIFICACAO_OCORRENCIA is null  then 0 else 3 end)) <> '96' and CD_LANCAMENTO = " & dgv_Titulos.Rows(Itens).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value)
                                    End If
                                End If

                                ' A new settlement is written only while the installment still has
                                ' an open balance. An installment already at zero gets no
                                ' settlement row in this block.
                                If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & _cdLancamento & " AND NR_PARCELA = " & _nrParcela & " AND VL_SALDO > 0") > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Item Contas a Receber."
                                    Application.DoEvents()

                                    ' The next item number is one more than the count of existing
                                    ' settlements for the installment. For example, two earlier
                                    ' settlements give item 3.
                                    Nr_Item_Baixa = Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & _cdLancamento & " AND NR_PARCELA = " & _nrParcela) + 1

                                    If IsNumeric(Nr_Item_Baixa) Then

                                        ' Discounted titles post to the agreement's discount
                                        ' account when it is numeric. In every other case the
                                        ' typed current account is used.
                                        If dgv_Titulos.Rows(Itens).Cells("X_DESCONTADO").Value = True Then
                                            If IsNumeric(X_Conta_Corrente_Desconto) Then
                                                Nr_Conta_Corrente = X_Conta_Corrente_Desconto
                                            Else
                                                Nr_Conta_Corrente = txt_Conta_Corrente.Text
                                            End If
                                        Else
                                            Nr_Conta_Corrente = txt_Conta_Corrente.Text
                                        End If

                                        ' A valid receipt date on the form takes precedence over
                                        ' the row's credit date. Either date is formatted as a
                                        ' six-digit year-month-day string.
                                        If Not IsDate(txt_DtRecebimento.Text) Then
                                            DT_Pagto = Format(CDate(dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value), "yyMMdd")
                                        Else
                                            DT_Pagto = Format(CDate(txt_DtRecebimento.Text), "yyMMdd")
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Entidade."

                                        Application.DoEvents()

                                        ' A contábil account typed on the form overrides the
                                        ' per-client account returned by Busca_Conta_Contabil.
                                        If Trim(txt_Conta_CTB.Text) <> "" Then
                                            Cod_Conta_CTB = txt_Conta_CTB.Text

                                        Else

                                            Cod_Conta_CTB = Busca_Conta_Contabil(dgv_Titulos.Rows(Itens).Cells("CD_CLIENTE").Value)

                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Baixa do Título."
                                        Application.DoEvents()

                                        ' cod_Retorno_Banco holds an amount, not a code. It is 0
                                        ' when NumeroBanco is 14, 0 or 22 with CNAB 1; otherwise
                                        ' it is the row's VL_JURO, which the INSERTs subtract from
                                        ' VL_PAGO. For example, paid 105 with interest 5 records
                                        ' 100.
                                        Dim cod_Retorno_Banco As Double = If((info.NumeroBanco = 14 OrElse info.NumeroBanco = 0 OrElse info.NumeroBanco = 22) AndAlso info.CNAB = 1, 0, CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value))

                                        Dim lancarTarifaDescontoBaixa As Boolean = (_repositorioFinanceiro.ObterEntidade(Of Mivorio.Empresarial.Entities.Financeiro.Convenio)($"CD_CONVENIO = {txt_Convenio.Text}").LancarTarifaDescontoBaixaContasReceber)

                                        ' VL_DESPESAS is added to VL_DESCONTO when NumeroBanco is
                                        ' 5 and the agreement sets its tariff flag, or when
                                        ' X_Lancar_Tarfica_Desconto is set. For example, expenses
                                        ' 2 and discount 3 give 5; otherwise the result is 3. Only
                                        ' the last INSERT uses this value.
                                        Dim valorDescontoTarifa As Double = If((info.NumeroBanco = 5 AndAlso lancarTarifaDescontoBaixa) OrElse X_Lancar_Tarfica_Desconto, dgv_Titulos.Rows(Itens).Cells("VL_DESPESAS").Value, 0) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value)

                                        ' For NumeroBanco 9 with return code 9 and no paid value,
                                        ' the installment's VL_PARCELA is written into the grid's
                                        ' VL_PAGO cell. Every later step for this row then uses
                                        ' that value as the amount paid.
                                        If (info.NumeroBanco = 9) AndAlso (CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) <= 0) AndAlso (dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value = 9) Then
                                            Dim VL_PARCELA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_PARCELA", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", $"CD_LANCAMENTO = {_cdLancamento} AND NR_PARCELA = {_nrParcela}")
                                            dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value = VL_PARCELA
                                        End If

                                        ' Banks 0 and 22 record VL_PAGO minus cod_Retorno_Banco as
                                        ' the payment. Their discount is VL_DESCONTO, plus
                                        ' VL_DESPESAS only when the agreement's tariff flag is
                                        ' set.
                                        If (info.NumeroBanco = 0 OrElse info.NumeroBanco = 22) Then
                                            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(CD_LANCAMENTO,   NR_PARCELA,   CD_ITEM,       CD_EMPRESA,            CD_HISTORICO,    CD_CONTA_CORRENTE,       CD_USUARIO,     CD_USUARIOAT, CD_ORIGEM_DADOS, X_BAIXADO_RETORNO_BOLETO,     DT_PAGAMENTO,                                                                                              VL_PAGAMENTO,                                                                         VL_JURO,                                                                                                                                                                        VL_DESCONTO,            CD_MOEDA, CD_CONTA_CONTABIL)" &
                                                                         String.Format("VALUES                                               ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7},              32,                        1, '{8}', {9}, {10}, {11}, {12}, {13})",
                                                                         _cdLancamento, _nrParcela, Nr_Item_Baixa, Codigo_Empresa, txt_Historico.Text, Nr_Conta_Corrente, Codigo_Usuario, Codigo_Usuario, DT_Pagto, Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) - cod_Retorno_Banco, ",", "."), Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value), ",", "."), Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value + If(lancarTarifaDescontoBaixa, CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESPESAS").Value), "0,00")), ",", "."), txt_Moeda.Text, Cod_Conta_CTB))
                                        Else
                                            ' NumeroBanco 1 reaches this variant, which records
                                            ' VL_TITULO as the payment instead of VL_PAGO. The
                                            ' discount rule matches the variant above.
                                            If (info.NumeroBanco = 0 OrElse info.NumeroBanco = 1) Then
                                                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(CD_LANCAMENTO,   NR_PARCELA,   CD_ITEM,       CD_EMPRESA,            CD_HISTORICO,    CD_CONTA_CORRENTE,       CD_USUARIO,     CD_USUARIOAT, CD_ORIGEM_DADOS, X_BAIXADO_RETORNO_BOLETO,     DT_PAGAMENTO,                                                                                              VL_PAGAMENTO,                                                                         VL_JURO,                                                                                                                                                                        VL_DESCONTO,            CD_MOEDA, CD_CONTA_CONTABIL)" &
                                                                              String.Format("VALUES                                               ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7},              32,                        1, '{8}', {9}, {10}, {11}, {12}, {13})",
                                                                              _cdLancamento, _nrParcela, Nr_Item_Baixa, Codigo_Empresa, txt_Historico.Text, Nr_Conta_Corrente, Codigo_Usuario, Codigo_Usuario, DT_Pagto, Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_TITULO").Value), ",", "."), Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value), ",", "."), Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value + If(lancarTarifaDescontoBaixa, CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESPESAS").Value), "0,00")), ",", "."), txt_Moeda.Text, Cod_Conta_CTB))
                                            Else

                                                ' All remaining banks record (VL_PAGO −
                                                ' cod_Retorno_Banco) + VL_DESCONTO as the payment,
                                                ' and VL_JURO is added back when cmb_Bancos is at
                                                ' index 20 or 8. For example, paid 105, interest 5
                                                ' and discount 0 record 100, or 105 at those
                                                ' indices. The discount written is
                                                ' valorDescontoTarifa.
                                                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS(CD_LANCAMENTO,   Nr_Parcela,   Cd_Item,       CD_EMPRESA,            CD_HISTORICO,    CD_CONTA_CORRENTE,       CD_USUARIO,     CD_USUARIOAT, CD_ORIGEM_DADOS, X_BAIXADO_RETORNO_BOLETO,     Dt_Pagamento,                                                                                                                                                                                                                                                                                                                VL_PAGAMENTO,                                                                         VL_JURO,                        VL_DESCONTO,            CD_MOEDA, CD_CONTA_CONTABIL)" &
                                                                       String.Format("VALUES                                               ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7},              32,                        1, '{8}', {9}, {10}, {11}, {12},   {13})",
                                                                       _cdLancamento, _nrParcela, Nr_Item_Baixa, Codigo_Empresa, txt_Historico.Text, Nr_Conta_Corrente, Codigo_Usuario, Codigo_Usuario, DT_Pagto, Replace(CStr((CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) - cod_Retorno_Banco) + If(cmb_Bancos.SelectedIndex = 20 OrElse cmb_Bancos.SelectedIndex = 8, CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value), 0) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value)), ",", "."), Replace(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value), ",", "."), Replace(CStr(valorDescontoTarifa), ",", "."), txt_Moeda.Text, Cod_Conta_CTB))

                                            End If
                                        End If

                                        ' Normalizing to "0" lets the CDbl calls below treat a
                                        ' missing invoice as zero instead of failing.
                                        If Not IsNumeric(_cdNotaFaturamento) Then _cdNotaFaturamento = "0"

                                        If Variaveis.X_Contabilizar = True Then

                                            ' When the row has no invoice, the first TituloReceber
                                            ' found for the launch supplies CodigoNotaFaturamento,
                                            ' or 0 when none is found.
                                            If CDbl(_cdNotaFaturamento) = 0 Then
                                                Dim parcela = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of Mivorio.Empresarial.Entities.Financeiro.TituloReceber)($"CD_LANCAMENTO={_cdLancamento}").FirstOrDefault

                                                _cdNotaFaturamento = If(parcela?.CodigoNotaFaturamento, 0)
                                            End If

                                            frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."

                                            Application.DoEvents()

                                            ' Accounting runs either on the launch with origin 6
                                            ' or on the invoice with origin 9. The branch
                                            ' Verifica_Filial_Baixa is given the matching id and
                                            ' flag (0 for the launch, 1 for the invoice).
                                            If CDbl(_cdNotaFaturamento) <= 0 Then
                                                Cod_Filial_Baixa = Verifica_Filial_Baixa(_cdLancamento, 0)

                                                Call CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & _cdLancamento & ", 6, " & Cod_Filial_Baixa & ", " & _nrParcela & ", " & Nr_Item_Baixa)
                                            Else
                                                Cod_Filial_Baixa = Verifica_Filial_Baixa(_cdNotaFaturamento, 1)

                                                Call CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & _cdNotaFaturamento & ", 9, " & Cod_Filial_Baixa & ", " & _nrParcela & ", " & Nr_Item_Baixa)
                                            End If

                                        End If

                                        ' For a grouped title, anything paid beyond the original
                                        ' installment value is posted as interest. For example,
                                        ' paid 110 against an original 100 gives 10. With return
                                        ' code 9 and paid 90, the result is −10 and nothing is
                                        ' posted.
                                        If X_Lancar_Juros_Diferenca_Titulos_Agrupado AndAlso CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value) > 0 Then
                                            If CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) > CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value) OrElse dgv_Titulos.Rows(Itens).Cells("CD_RETORNO_BANCO").Value = 9 Then
                                                Vl_Juros_Outras_Parc_Ag = CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) - CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)

                                                If Vl_Juros_Outras_Parc_Ag > 0 Then

                                                    Dim rst As Recordset = Rst_Provisao

                                                    If rst.State = 1 Then rst.Close()

                                                    ' Filtering on CD_ID = 0 opens an updatable
                                                    ' recordset with the table's columns. A new entry is
                                                    ' added only when that filter returns no rows.
                                                    Sql = "SELECT * FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_ID = 0"

                                                    rst.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                                                    Sql = ""

                                                    If rst.RecordCount <= 0 Then
                                                        rst.AddNew()
                                                        rst.Fields("CD_LANCAMENTO").Value = _cdLancamento

                                                        If IsNumeric(dgv_Titulos.Rows(Itens).Cells("CD_CLIENTE").Value) Then
                                                            rst.Fields("CD_ENTIDADE").Value = dgv_Titulos.Rows(Itens).Cells("CD_CLIENTE").Value
                                                        End If

                                                        ' Cod_Filial_Baixa is assigned only inside the
                                                        ' X_Contabilizar block above. Here it holds the last
                                                        ' value set there during this click, or an empty
                                                        ' string.
                                                        rst.Fields("CD_FILIAL").Value = Cod_Filial_Baixa
                                                        rst.Fields("CD_EMPRESA").Value = Codigo_Empresa
                                                        ' The credit account and history come from
                                                        ' module-level interest settings, and the history is
                                                        ' written only when it is numeric.
                                                        rst.Fields("CD_CONTA_CREDITO").Value = Cod_Conta_CTB_Juros_REC

                                                        If IsNumeric(Cod_Historico_CTB_Juros_REC) Then rst.Fields("CD_HISTORICO").Value = Cod_Historico_CTB_Juros_REC

                                                        rst.Fields("CD_USUARIO").Value = Codigo_Usuario
                                                        rst.Fields("CD_USUARIOAT").Value = Codigo_Usuario

                                                        ' The entry date follows the same precedence as
                                                        ' DT_Pagto but keeps the full date: the form's
                                                        ' receipt date first, then the row's credit date.
                                                        If Not IsDate(txt_DtRecebimento.Text) Then
                                                            rst.Fields("DT_LANCAMENTO").Value = dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value
                                                        Else
                                                            rst.Fields("DT_LANCAMENTO").Value = txt_DtRecebimento.Text
                                                        End If

                                                        rst.Fields("DS_COMPLEMENTO").Value = "Juros Retorno Boleto Titulo Agrupado."
                                                        rst.Fields("NR_DOCUMENTO").Value = dgv_Titulos.Rows(Itens).Cells("NR_DOCUMENTO").Value
                                                        rst.Fields("NR_PARCELA").Value = dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value
                                                        rst.Fields("VL_LANCAMENTO").Value = CDbl(Vl_Juros_Outras_Parc_Ag)
                                                        rst.Fields("CD_ITEM_PARCELA").Value = "1"
                                                        rst.Fields("DS_TEXTO").Value = "Juros Retorno Boleto Titulo Agrupado"
                                                        rst.Fields("CD_ORIGEM").Value = 98

                                                        rst.Update()
                                                    End If

                                                    rst.Close()
                                                    rst = Nothing
                                                End If
                                            End If
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."
                                        Application.DoEvents()
                                        ' This is the net bank credit. For example, paid 100 plus
                                        ' interest 5, minus discount 3 and expenses 2, gives 100.
                                        Vl_Cred_Bco = (CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value)) - (CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESPESAS").Value))

                                        ' This uses the same '96' exclusion as the update for
                                        ' NumeroBanco 5 above. Here it runs for every bank once a
                                        ' settlement has been inserted.
                                        Call CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_BOLETOS_RETORNO SET X_BAIXADO = 1 , VL_SALDO = 0 WHERE SUBSTRING(ltrim(rtrim(DS_IDENTIFICACAO_OCORRENCIA)),0,(case when LEN(ltrim(rtrim(DS_IDENTIFICACAO_OCORRENCIA))) < 2 or DS_IDENTIFICACAO_OCORRENCIA is null  then 0 else 3 end)) <> '96' and CD_LANCAMENTO = " & dgv_Titulos.Rows(Itens).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value)

                                        ' Mid returns text that is compared to a number through
                                        ' implicit conversion. When the agreement label starts
                                        ' with 237, interest is added to the total, so paid 100
                                        ' with interest 5 adds 105 instead of 100.
                                        If Mid(lbl_Convenio.Text, 1, 3) = 237 Then
                                            Vl_Cred_Ctb_Total = Vl_Cred_Ctb_Total + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value)
                                        Else
                                            Vl_Cred_Ctb_Total = Vl_Cred_Ctb_Total + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value)
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                                        Application.DoEvents()

                                        Call CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & _cdLancamento & ", 3, " & Nr_Item_Baixa & ", " & _nrParcela & ", " & Codigo_Usuario & ", " & dgv_Titulos.Rows(Itens).Cells("CD_CLIENTE").Value)

                                        ' The cost-center split runs only for cost regimes 2 and
                                        ' 3. A non-numeric installment count from the lookup
                                        ' becomes 0.
                                        If Nr_Regime_Apuracao_Custo = 3 Or Nr_Regime_Apuracao_Custo = 2 Then
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Parcelas Lançamento - " & _cdLancamento & "."

                                            Application.DoEvents()

                                            NR_Parcelas = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_PARCELAS", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & _cdLancamento)

                                            If Not IsNumeric(NR_Parcelas) Then NR_Parcelas = 0

                                            ' The same Centro_Custo_Baixa object is reused for
                                            ' every row. Fields not assigned in this block, such
                                            ' as the cost center set only under regime 2, keep
                                            ' whatever an earlier row left in them.
                                            colCentroCustoBaixa.CD_CONTA_CORRENTE = Nr_Conta_Corrente
                                            colCentroCustoBaixa.CD_ITEM_PARCELA = Nr_Item_Baixa
                                            colCentroCustoBaixa.COD_LANCAMENTO = _cdLancamento
                                            colCentroCustoBaixa.COD_ORIGEM = 15
                                            colCentroCustoBaixa.DT_EMISSAO = dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value
                                            colCentroCustoBaixa.DT_LANCAMENTO = If(txt_DtRecebimento.Text = "", dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value, txt_DtRecebimento.Text)
                                            colCentroCustoBaixa.DT_VENCIMENTO = dgv_Titulos.Rows(Itens).Cells("DT_CREDITO").Value
                                            colCentroCustoBaixa.NR_PARCELA = dgv_Titulos.Rows(Itens).Cells("NR_PARCELA").Value
                                            colCentroCustoBaixa.NR_PARCELAS = CDbl(NR_Parcelas)
                                            colCentroCustoBaixa.VL_BAIXA = CDbl(dgv_Titulos.Rows(Itens).Cells("VL_PAGO").Value)
                                            colCentroCustoBaixa.VL_DESCONTO = CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESCONTO").Value)
                                            colCentroCustoBaixa.VL_JUROS = CDbl(dgv_Titulos.Rows(Itens).Cells("VL_JURO").Value) + CDbl(dgv_Titulos.Rows(Itens).Cells("VL_DESPESAS").Value)
                                            ' VL_PARCELA receives the title value as text with a
                                            ' dot decimal separator, matching how the other
                                            ' amounts are written into SQL.
                                            colCentroCustoBaixa.VL_PARCELA = Replace(CStr(CDbl(dgv_Titulos.Rows(Itens).Cells("VL_TITULO").Value)), ",", ".")
                                            colCentroCustoBaixa.X_RETORNO_BOLETO = True

                                            ' Regime 2 with a numeric cost center on the form uses
                                            ' the multiple regime-caixa split, adding the
                                            ' management account only when it is numeric. Every
                                            ' other case uses Desdobra_Centro_Custo_Baixa.
                                            If Nr_Regime_Apuracao_Custo = 2 AndAlso IsNumeric(txt_Centro_Custo.Text) Then
                                                colCentroCustoBaixa.COD_CENTRO_CUSTO = txt_Centro_Custo.Text

                                                If IsNumeric(txt_Conta_Gerencial.Text) Then colCentroCustoBaixa.COD_CONTA_GERENCIAL = txt_Conta_Gerencial.Text

                                                Call Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(colCentroCustoBaixa)
                                            Else
                                                Call Desdobra_Centro_Custo_Baixa(colCentroCustoBaixa)
                                            End If

                                        End If

                                        COD_LANCAMENTO_ORIGINAL = ""

                                    End If

                                End If

                            End If

                        Else
                            ' Rows that fail the paid-value or grouped test reach this match on
                            ' the first three characters of lbl_Convenio and the first two of
                            ' DS_MOTIVO_OCORRENCIA_HUM. None of these cases runs a statement, so
                            ' such rows go straight on to deselection.
                            Select Case Mid(lbl_Convenio.Text, 1, 3)
                                Case "237"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19"

                                    End Select
                                Case "399"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "17", "18", "22", "95", "96"

                                    End Select
                                Case "085"

                                Case "033"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "15"

                                    End Select
                                Case "748"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "G2", "G3", "G4", "G6", "G7"

                                    End Select
                                Case "104"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "26"

                                    End Select
                                Case "341"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "23"

                                    End Select
                                Case "001"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "26"

                                    End Select
                                Case "409"

                                Case "756"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "23"

                                    End Select
                                Case "745"

                                Case "637"

                                Case "389"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19"

                                    End Select
                                Case "254"

                                Case "707"

                                Case "041"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19"

                                    End Select
                                Case "356"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "25"

                                    End Select
                                Case "422"

                                    Select Case Mid(dgv_Titulos.Rows(Itens).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value, 1, 2)
                                        Case "19", "23"

                                    End Select
                            End Select
                        End If

                    End If

                    ' Deselecting the row and advancing Bs_Titulos happen for every row that
                    ' passed the NumeroBanco 0 validation, whether or not it was settled.
                    dgv_Titulos.Rows(Itens).Selected = False

                    Application.DoEvents()

                    Bs_Titulos.MoveNext()

                End If

            Next

            ' Carrega_Grid reloads the grid from the database after the loop, so lbl_NrBaixados
            ' reflects the rows flagged in the temporary table.
            Loading_Fim(False)

            Carrega_Grid()

            If lbl_NrBaixados.Text > 0 Then
                ' The "Standard" format shows the accumulated total with two decimals and group
                ' separators according to the current culture.
                MsgBox("Valor de Títulos Baixados: " & Format(CDbl(Vl_Cred_Ctb_Total), "Standard").ToString & vbCrLf & "Número de Títulos Baixado: " & lbl_NrBaixados.Text, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Nenhum Título foi Baixado.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

        Catch ex As Exception
            ' Any exception in either path is reported to Trata_Erros with this method's name and
            ' the form's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


End Class
