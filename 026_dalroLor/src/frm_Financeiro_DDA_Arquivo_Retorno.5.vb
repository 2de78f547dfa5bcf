' Posts the payments in a bank DDA return file as settlements of accounts-payable parcels, working
' from a grid and a temporary table kept per user. The import button validates the form and can
' first fill in each supplier's ledger account in the temporary table, stopping if any row still
' lacks one. It then walks the grid rows and inserts one settlement for each eligible parcel,
' which may be posted to accounting and split across cost centers. After each row the parcel's
' remaining balance is copied back into the temporary table, and the grid is reloaded at the end.
' The remaining functions look up ledger accounts and report suppliers that have none.
#Region "Imports"

Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico.Contabilizacao

#End Region

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The field checks below only mark controls through the error provider and do not stop.
    ''' Verifica_ErrorProvider then reads all the marks at once, so the user sees every invalid
    ''' field in a single pass.
    ''' </summary>
    Private Sub btn_Importar_Retorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Retorno.Click
        Try
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Conta_Corrente,
                                   "O Código da Conta Corrente é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Historico.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Historico,
                                   "O Código do Histórico é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Moeda.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_Moeda,
                                   "O Código da Moeda é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            ' With index 1, the ledger account is resolved per supplier. With any other index, the
            ' single account typed in txt_Conta_CTB is required, and the posting loop repeats the
            ' same split further down.
            If Cmb_BuscarConfigContaFornecedor.SelectedIndex = 1 Then
                Call PopularContaContabilTabelaTemporaria()

                If Not VerificarContaContabilPopuladaTabelaTemporaria() Then
                    ' Jumps to the label just before Catch, so the handler ends without a message
                    ' of its own. The verification has already highlighted the rows and listed the
                    ' suppliers, and Loading_Inicia has not been called yet at this point.
                    GoTo LABEL_01
                Else
                    ' The account box gets an empty message here, since in this mode the typed
                    ' account is not what the loop posts.
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_Conta_CTB,
                                       "",
                                       ErrorIconAlignment.MiddleLeft)
                End If
            Else
                If Not IsNumeric(txt_Conta_CTB.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_Conta_CTB,
                                       "O Código da Conta Contábil é Obrigatório.",
                                       ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Runs only after all four fields were checked. Seta_Foco_Erro then moves focus to a
            ' flagged control before the handler returns.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo Retorno?",
                               MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                               My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Call Loading_Inicia(False)

            ' Totals for the closing summary. They grow only where a new settlement row was
            ' actually inserted, not for every row that was examined.
            Dim NR_TITULOS_BAIXADO = 0
            Dim CD_ITEM_CONTAS_PAGAR = ""
            Dim VL_TOTAL_TITULOS_BAIXADO As Double = 0
            Dim SQL As String = ""

            Dim Rs_Contas_Pagar As New Recordset
            With Rs_Contas_Pagar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' One recordset is reused for every parcel. The client-side cursor lets RecordCount be
            ' read right after Open, and the recordset is closed before each reopen.
            Dim Rs_Contas_Pagar_Baixas As New Recordset
            With Rs_Contas_Pagar_Baixas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The row index i and the binding source advance together, through MoveNext at the end
            ' of each pass, so both are expected to start at the first row.
            For i = 0 To dgv_Titulos.RowCount - 1 Step 1

                ' Selecting the row and calling DoEvents repaints the grid, so progress is
                ' visible. DoEvents also handles other pending UI events while the loop runs.
                dgv_Titulos.Rows(i).Selected = True

                System.Windows.Forms.Application.DoEvents()

                ' A row qualifies only when the title was matched ("SIM"), the bank reported a
                ' payment, and an open balance remains. For example, VL_PAGO 150 with VL_SALDO 0
                ' skips the row. Because And does not short-circuit, both CDbl conversions always
                ' run.
                If (dgv_Titulos.Rows(i).Cells("X_LOCALIZADO").Value = "SIM") AndAlso
                   ((CDbl(dgv_Titulos.Rows(i).Cells("VL_PAGO").Value) > 0) And
                   (CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value) > 0)) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."

                    System.Windows.Forms.Application.DoEvents()

                    ' Passing through CLng and back to text gives plain integer text, for example
                    ' 1234.0 becomes "1234". That text is concatenated straight into the SQL
                    ' filters below.
                    Dim CD_LANCAMENTO_CONTAS_PAGAR As String = CStr(CLng(dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value))
                    Dim NR_PARCELA_CONTAS_PAGAR As String = CStr(CLng(dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value))

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Saldo."

                    System.Windows.Forms.Application.DoEvents()

                    ' A parcel missing from the payables table is skipped completely, including
                    ' the balance refresh further down.
                    If Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS",
                                   "CD_LANCAMENTO = " & CD_LANCAMENTO_CONTAS_PAGAR & " AND NR_PARCELA = " & NR_PARCELA_CONTAS_PAGAR) > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Item Contas a Pagar."

                        System.Windows.Forms.Application.DoEvents()

                        'Busca Código do Item das Contas a Pagar
                        CD_ITEM_CONTAS_PAGAR = Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS",
                                                           "CD_LANCAMENTO = " & CD_LANCAMENTO_CONTAS_PAGAR & " AND NR_PARCELA = " & NR_PARCELA_CONTAS_PAGAR) + 1

                        ' The bank number comes from the agreement typed in txt_Carteira. Val
                        ' turns a blank or non-numeric box into 0.
                        Dim NrBanco = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                         Name,
                                                         "NR_BANCO",
                                                         "SEL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                         "CD_CONVENIO = " & Val(txt_Carteira.Text),
                                                         "",
                                                         "")

                        ' Only these three bank numbers get the occurrence filter. Rows from any
                        ' other bank go on to posting whatever their occurrence text says.
                        If NrBanco = "237" Or
                           NrBanco = "341" Or
                           NrBanco = "033" Then

                            Dim Nr_Layout_Dda = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT NR_LAYOUT_DDA FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {CLng(txt_Conta_Corrente.Text)}")

                            ' The layout is read from the checking account. Layout 500 with bank
                            ' 237 accepts only "PAGO", and layout 500 with bank 033 only the
                            ' credited-or-debited text. Every other case, including 341 on any
                            ' layout, needs "00 - PAGAMENTO EFETUADO". A rejected row jumps to
                            ' PROXIMA_LINHA, so its balance is not refreshed.
                            If Nr_Layout_Dda = "500" AndAlso NrBanco = "237" Then
                                If dgv_Titulos.Rows(i).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value <> "PAGO" Then
                                    GoTo PROXIMA_LINHA
                                End If
                            ElseIf Nr_Layout_Dda = "500" AndAlso NrBanco = "033" Then
                                If dgv_Titulos.Rows(i).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value <> "CRÉDITO OU DÉBITO EFETIVADO" Then
                                    GoTo PROXIMA_LINHA
                                End If
                            Else
                                If dgv_Titulos.Rows(i).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value <> "00 - PAGAMENTO EFETUADO" Then
                                    GoTo PROXIMA_LINHA
                                End If
                            End If
                        End If

                        Dim contaContabilCodigo As Integer
                        Dim X_Baixado As Boolean = False

                        ' Index 0 uses the typed account for every parcel. Otherwise the account
                        ' is looked up per launch through ObterCodigoContaContabil, with the
                        ' launch text converted to Integer.
                        If Cmb_BuscarConfigContaFornecedor.SelectedIndex = 0 Then
                            contaContabilCodigo = txt_Conta_CTB.Text
                        Else
                            contaContabilCodigo = Me.ObterCodigoContaContabil(CD_LANCAMENTO_CONTAS_PAGAR)
                        End If

                        ' CD_ITEM_CONTAS_PAGAR is the existing settlement count plus one, so two
                        ' earlier settlements give 3. The insert below runs only when the query
                        ' finds no settlement for the parcel, so with matching counts an inserted
                        ' item is numbered 1.
                        If IsNumeric(CD_ITEM_CONTAS_PAGAR) Then
                            ' State 1 is the open state. Closing first lets the same object be
                            ' reopened for the next parcel.
                            If Rs_Contas_Pagar_Baixas.State = 1 Then
                                Rs_Contas_Pagar_Baixas.Close()
                            End If

                            SQL = "SELECT * FROM TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = " & CD_LANCAMENTO_CONTAS_PAGAR & ") AND (NR_PARCELA = " & NR_PARCELA_CONTAS_PAGAR & ")"

                            ' The dynamic, pessimistic cursor makes the result editable, which the
                            ' AddNew and Update calls below rely on to write the settlement row.
                            Rs_Contas_Pagar_Baixas.Open(SQL,
                                                        , CursorTypeEnum.adOpenDynamic,
                                                        LockTypeEnum.adLockPessimistic)
                            SQL = String.Empty

                            With Rs_Contas_Pagar_Baixas
                                ' Only a parcel with no settlement yet is paid here. A parcel that
                                ' already has one is left alone, although its balance is still
                                ' refreshed below.
                                If .RecordCount <= 0 Then
                                    .AddNew()
                                    .Fields("CD_LANCAMENTO").Value = CD_LANCAMENTO_CONTAS_PAGAR
                                    .Fields("NR_PARCELA").Value = NR_PARCELA_CONTAS_PAGAR
                                    .Fields("CD_ITEM").Value = CD_ITEM_CONTAS_PAGAR

                                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    .Fields("CD_ORIGEM_DADOS").Value = 0

                                    ' Currency, checking account and history come from the form
                                    ' and are the same for every row. The payment date is the
                                    ' credit date from the return file.
                                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                                    .Fields("DT_PAGAMENTO").Value = dgv_Titulos.Rows(i).Cells("DT_CREDITO").Value
                                    .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                                    .Fields("CD_CONTA_CONTABIL").Value = contaContabilCodigo
                                    ' An empty accounting-table box is stored as NULL rather than
                                    ' as an empty string.
                                    .Fields("CD_TABELA_CONTABIL").Value = If(txtTabelaContabil.Text <> "", CObj(txtTabelaContabil.Text), DBNull.Value)
                                    .Fields("NR_CHEQUE").Value = DBNull.Value
                                    ' The observation records the bank's occurrence text, so each
                                    ' settlement can be traced back to the return line that
                                    ' produced it.
                                    .Fields("DS_OBS").Value = "BAIXADO VIA RETORNO DDA" & " - (" &
                                                              dgv_Titulos.Rows(i).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value & ")"

                                    .Fields("VL_JURO").Value = CDbl(dgv_Titulos.Rows(i).Cells("VL_JURO").Value)
                                    ' Fine, variation and quote are fixed at zero. Only interest,
                                    ' amount paid and discount are taken from the file.
                                    .Fields("VL_MULTA").Value = 0

                                    .Fields("VL_PAGAMENTO").Value = CDbl(dgv_Titulos.Rows(i).Cells("VL_PAGO").Value)
                                    .Fields("VL_VARIACAO").Value = 0

                                    .Fields("VL_DESCONTO").Value = CDbl(dgv_Titulos.Rows(i).Cells("VL_DESCONTO").Value)

                                    .Fields("VL_COTACAO").Value = 0

                                    ' The timestamp comes from Busca_DataHora_Servidor, not from
                                    ' the local clock.
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    .Update()

                                    ' Accounting runs only after Update has written the row. It
                                    ' locates the new settlement by launch, parcel and item.
                                    If X_Contabilizar Then
                                        Dim servicoContabilizacao = New Contabilizacao(Mivorio.Empresarial.Enumerador.OrigemContabilizacao.Contas_Pagar_Pagamento,
                                                                                       CD_LANCAMENTO_CONTAS_PAGAR,
                                                                                       Codigo_Usuario,
                                                                                       NR_PARCELA_CONTAS_PAGAR,
                                                                                       CD_ITEM_CONTAS_PAGAR)

                                        servicoContabilizacao.Contabilizar("")
                                    End If

                                    ' The summary adds the amount paid as reported by the bank,
                                    ' not the parcel's balance.
                                    VL_TOTAL_TITULOS_BAIXADO += CDbl(dgv_Titulos.Rows(i).Cells("VL_PAGO").Value)
                                    NR_TITULOS_BAIXADO += 1
                                    X_Baixado = True
                                End If
                            End With
                        End If

                        ' The balance is read back after the insert so the grid shows what remains
                        ' of the bill. It is read and written by launch code and parcel.
                        Dim valorSaldo = retornarValorConsulta(Of Decimal)($"SELECT VL_SALDO FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = {CD_LANCAMENTO_CONTAS_PAGAR} AND NR_PARCELA = {NR_PARCELA_CONTAS_PAGAR}", 0D, False)

                        ' Replacing the comma with a dot keeps the SQL numeric literal valid under
                        ' a comma-decimal culture, so 1234,56 becomes 1234.56. This runs for every
                        ' row that passed the parcel check and bank filter, whether or not a
                        ' settlement was inserted.
                        Dim SQL_Saldo = "UPDATE TMP_FINANCEIRO_DDA_RETORNO SET VL_SALDO = " & Convert.ToDouble(valorSaldo).ToString.Replace(",", ".") &
                                        " WHERE CD_LANCAMENTO = " & CD_LANCAMENTO_CONTAS_PAGAR & " AND NR_PARCELA = " & NR_PARCELA_CONTAS_PAGAR
                        CnBanco.Execute(SQL_Saldo)

                        ' The cost-center split runs only under regime 2 and only for a settlement
                        ' inserted in this pass. An already-settled parcel is therefore not split
                        ' again.
                        If Nr_Regime_Apuracao_Custo = 2 AndAlso X_Baixado Then
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Parcelas Lançamento - " & CD_LANCAMENTO_CONTAS_PAGAR & "."

                            System.Windows.Forms.Application.DoEvents()

                            Dim Cls_Centro_Custo_Baixa As New Centro_Custo_Baixa

                            Dim NR_PARCELAS_AReceber = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                          Name,
                                                                          "NR_PARCELAS",
                                                                          "TBL_FINANCEIRO_TITULOS_APAGAR",
                                                                          "CD_LANCAMENTO = " & CD_LANCAMENTO_CONTAS_PAGAR,
                                                                          "",
                                                                          "")

                            ' A launch whose parcel count is not numeric is passed on as 0
                            ' parcels.
                            If Not IsNumeric(NR_PARCELAS_AReceber) Then
                                NR_PARCELAS_AReceber = 0
                            End If

                            Cls_Centro_Custo_Baixa.CD_CONTA_CORRENTE = txt_Conta_Corrente.Text
                            Cls_Centro_Custo_Baixa.CD_ITEM_PARCELA = CD_ITEM_CONTAS_PAGAR
                            Cls_Centro_Custo_Baixa.COD_LANCAMENTO = CD_LANCAMENTO_CONTAS_PAGAR
                            Cls_Centro_Custo_Baixa.COD_ORIGEM = 14
                            ' The credit date serves as the issue, launch and due date of the
                            ' split.
                            Cls_Centro_Custo_Baixa.DT_EMISSAO = dgv_Titulos.Rows(i).Cells("DT_CREDITO").Value
                            Cls_Centro_Custo_Baixa.DT_LANCAMENTO = dgv_Titulos.Rows(i).Cells("DT_CREDITO").Value
                            Cls_Centro_Custo_Baixa.DT_VENCIMENTO = dgv_Titulos.Rows(i).Cells("DT_CREDITO").Value
                            Cls_Centro_Custo_Baixa.NR_PARCELA = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                            Cls_Centro_Custo_Baixa.NR_PARCELAS = CDbl(NR_PARCELAS_AReceber)
                            Cls_Centro_Custo_Baixa.VL_BAIXA = CDbl(dgv_Titulos.Rows(i).Cells("VL_PAGO").Value)
                            Cls_Centro_Custo_Baixa.VL_DESCONTO = CDbl(dgv_Titulos.Rows(i).Cells("VL_DESCONTO").Value)
                            Cls_Centro_Custo_Baixa.VL_JUROS = CDbl(dgv_Titulos.Rows(i).Cells("VL_JURO").Value)
                            ' The parcel value is passed as text with a dot as the decimal
                            ' separator, for example 980,5 becomes "980.5".
                            Cls_Centro_Custo_Baixa.VL_PARCELA = Replace(CStr(CDbl(dgv_Titulos.Rows(i).Cells("VL_TITULO").Value)), ",", ".")
                            Cls_Centro_Custo_Baixa.COD_CENTRO_CUSTO = txt_Centro_Custo.Text
                            Cls_Centro_Custo_Baixa.COD_CONTA_GERENCIAL = txt_Conta_Gerencial.Text

                            Call Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(Cls_Centro_Custo_Baixa)
                        End If
                    End If
                End If

PROXIMA_LINHA:
                ' Rows skipped through GoTo also land here. Every row is therefore deselected, and
                ' the binding source moved, exactly once per pass.
                dgv_Titulos.Rows(i).Selected = False

                System.Windows.Forms.Application.DoEvents()

                Bs_Titulos.MoveNext()
            Next

            Call Loading_Fim(False)

            ' The grid is reloaded from the database so the balances written to the temporary
            ' table above appear.
            Call Carrega_Grid()

            If NR_TITULOS_BAIXADO > 0 Then
                MsgBox("Valor de Títulos Baixados: " & Format(VL_TOTAL_TITULOS_BAIXADO, "Standard") & vbCrLf &
                        "Número de Títulos Baixado: " & NR_TITULOS_BAIXADO, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Nenhum Título foi Baixado.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' Exit Sub keeps a normal finish from reaching LABEL_01, which only the ledger-account
            ' check jumps to.
            Exit Sub
LABEL_01:
        Catch ex As Exception
            ' Errors from validation or from the loop end here. Each settlement is written by its
            ' own Update, so parcels processed before the error stay posted.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The company setting decides where the supplier account comes from. With automatic ledger
    ''' accounts, the accounting repository is asked with the launch and company code. Otherwise the
    ''' financial repository is asked with the launch alone.
    ''' </summary>
    Private Function ObterCodigoContaContabil(codigoLancamento As Integer) As Integer
        Dim empresaRepositorio = New EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim empresa = empresaRepositorio.ObterEmpresa(Codigo_Empresa)

        If empresa.GeraContaContabilAutomatica Then
            Dim contabilidadeRepositorio = New ContabilidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            Return contabilidadeRepositorio.ObterCodigoContaContabilFornecedor(codigoLancamento, Codigo_Empresa)
        Else
            Dim finaceirorepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            Return finaceirorepositorio.ObterCodigoContaContabilFornecedor(codigoLancamento)
        End If
    End Function

    ''' <summary>
    ''' Fills CD_CONTA_CTB row by row, keyed by CD_RETORNO. When the lookup yields 0 the row is left
    ''' untouched, so VerificarContaContabilPopuladaTabelaTemporaria later reports it as missing an
    ''' account.
    ''' </summary>
    Private Sub PopularContaContabilTabelaTemporaria()
        Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim listaEntidades As List(Of LancamentoRetornoDDA) = repositorio.BuscarTodosPorQuery(Of LancamentoRetornoDDA)(RetornarSQLBuscaLancamentoRetornoDDA())

        For Each entidade In listaEntidades
            Dim codigoConta = BuscarCodigoContaContabil(entidade.CodigoEntidade, entidade.NumeroCpfcnpjFavorecido)

            If codigoConta <> 0 Then
                repositorio.ExecutarComando(String.Format("UPDATE TMP_FINANCEIRO_DDA_RETORNO SET CD_CONTA_CTB = {0} WHERE CD_RETORNO  = {1}", codigoConta, entidade.CodigoRetorno))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both queries always run. An attribute-2 account matched by entity or CPF/CNPJ wins, then the
    ''' entity's supplier account, and otherwise the result is 0. Single quotes in the CPF/CNPJ are
    ''' doubled so the value stays one SQL string literal.
    ''' </summary>
    Private Function BuscarCodigoContaContabil(codigoEntidade As Integer, cpfCnpj As String) As Integer
        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()

        Dim contaContabil As ContaContabil = repositorio.BuscarPorQueryGerador(Of ContaContabil)($"(CD_ENTIDADE = {codigoEntidade} OR NR_CPFCNPJ = '{Replace(cpfCnpj, "'", "''")}') AND X_ATRIBUTO = 2")
        Dim contaContabilEntidade As ContaContabilEntidade = repositorio.BuscarPorQueryGerador(Of ContaContabilEntidade)($"CD_ENTIDADE = {codigoEntidade}")

        If contaContabil IsNot Nothing Then
            Return contaContabil.cdConta
        ElseIf contaContabilEntidade IsNot Nothing Then
            Return contaContabilEntidade.CodigoContaContabilFornecedor
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Returns True when every temporary row of the current user has an account. Otherwise it
    ''' highlights the rows and shows the list before returning False, which makes the click handler
    ''' stop without a further message.
    ''' </summary>
    Private Function VerificarContaContabilPopuladaTabelaTemporaria() As Boolean
        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim listaEntidadesSemContaContabil As IEnumerable(Of LancamentoRetornoDDA) = repositorio.BuscarTodosPorQuery(Of LancamentoRetornoDDA)(RetornarSQLBuscaLancamentoRetornoDDASemContaContabil())

        If listaEntidadesSemContaContabil.Count > 0 Then
            GrifarLinhasComErroNaContaContabil(listaEntidadesSemContaContabil.ToList())
            MostrarMensagemFornecedorSemContaContabil(listaEntidadesSemContaContabil.ToList())

            Return False
        End If

        Return True
    End Function

    Private Sub GrifarLinhasComErroNaContaContabil(listaEntidadesErro As list(Of LancamentoRetornoDDA))
        ' Rows are matched by supplier name, not by code. Any grid row whose NO_FORNECEDOR equals
        ' a listed name turns red, even one belonging to another launch.
        For Each linhaComErro In From linhaGrid As DataGridViewRow In dgv_Titulos.Rows
                                 Where listaEntidadesErro.Select(Function(erro) erro.NomeEntidade).Contains(linhaGrid.Cells("NO_FORNECEDOR").Value())
                                 Select linhaGrid
            linhaComErro.DefaultCellStyle.BackColor = Color.Red
        Next
    End Sub

    Private Sub MostrarMensagemFornecedorSemContaContabil(listaContasSemContaContabil As List(Of LancamentoRetornoDDA))
        ' MsgBox receives the builder's text and uses its own fixed caption rather than the
        ' application title.
        MsgBox(MontarMensagemFornecedoresSemContaContabil(listaContasSemContaContabil).ToString(), MsgBoxStyle.Critical, "Mivorio Empresarial - Erro gravação")
    End Sub

    ''' <summary>
    ''' Declared without a return type, it returns the StringBuilder, and the caller converts it
    ''' with ToString.
    ''' </summary>
    Private Function MontarMensagemFornecedoresSemContaContabil(listaContasSemContaContabil As List(Of LancamentoRetornoDDA))
        Dim contador As Integer = 0
        Dim totalDistintos As Integer = listaContasSemContaContabil.[Select](Function(lancamento) New With {
            Key lancamento.CodigoLancamento,
            Key lancamento.NomeEntidade
        }).Distinct().Count()
        Dim mensagemErro As StringBuilder = New StringBuilder()
        ' Singular or plural is chosen from the raw row count. Two rows for the same launch and
        ' supplier already produce the plural header.
        mensagemErro.Append($"{(If(listaContasSemContaContabil.Count > 1, "Os forncedores abaixo listados, não possuem ", "O forncedor abaixo listado, não possui"))} conta contábil vinculada, verifique!")
        mensagemErro.Append(vbCrLf)

        ' Distinct launch and name pairs are listed, at most ten. After the tenth, the remainder
        ' is the count of distinct pairs not shown, and nothing is added when none remain.
        For Each lancamentoDistinto In listaContasSemContaContabil.[Select](Function(lancamento) New With {
            Key lancamento.CodigoLancamento,
            Key lancamento.NomeEntidade
        }).Distinct()
            mensagemErro.Append(vbCrLf)

            mensagemErro.Append($"{lancamentoDistinto.CodigoLancamento} - {lancamentoDistinto.NomeEntidade}")

            contador += 1
            ' With 13 distinct pairs, the tenth line leaves contador at 10 with 3 remaining, so
            ' "Mais 3" is appended and the loop ends. With exactly 10 pairs nothing extra is
            ' appended.
            If contador > 9 AndAlso totalDistintos > contador Then
                mensagemErro.Append($"Mais {totalDistintos - contador}")
                Exit For
            End If
        Next

        Return mensagemErro
    End Function

    Private Function RetornarSQLBuscaLancamentoRetornoDDASemContaContabil()
        ' The inner join matches on CPF/CNPJ. A row whose favored CPF/CNPJ matches no entity is
        ' not returned, and one matching several entities returns one row per entity, which is why
        ' the message counts distinct pairs. The user filter keeps other users' temporary rows
        ' out.
        Return $"SELECT TMPFDR.CD_LANCAMENTO AS CodigoLancamento, TMPFDR.NR_PARCELA AS NumeroParcela, TE.CD_ENTIDADE AS CodigoEntidade, TE.DS_ENTIDADE AS NomeEntidade
	                    FROM TMP_FINANCEIRO_DDA_RETORNO as TMPFDR 
						INNER JOIN TBL_ENTIDADES as TE on TE.NR_CPFCNPJ = TMPFDR.NR_CPFCNPJ_FAVORECIDO
                WHERE TMPFDR.CD_USUARIO = {Codigo_Usuario} AND TMPFDR.CD_CONTA_CTB IS NULL"
    End Function
End Class
