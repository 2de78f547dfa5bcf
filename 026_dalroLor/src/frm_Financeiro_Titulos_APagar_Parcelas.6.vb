' Event handlers for the form that manages the installments of a payable title: focus, key
' filtering and validation for the value, due-date, acceptance-date and wallet fields, plus the
' button that generates the installments. Generation reads the title value, payment method and
' currency from the open frm_Financeiro_Titulos_APagar form. It reads per-method settings and the
' list of day offsets for the payment method, then inserts one installment row per offset straight
' into the database through CnBanco. Afterwards Carrega_Totais_Parcelas refreshes the totals.
' Shared module state such as Codigo_Pesquisado, Linha_Atual and frm_Nome is set here before
' Localizar or the change-log search form is opened.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Servico
Imports System.Reflection
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.BD
Imports ADODB
Imports Ninject

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub txt_ValorOutrasEntidades_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorOutrasEntidades.LostFocus
        Call SemFocus(Me, txt_ValorOutrasEntidades, 1)
    End Sub
    Private Sub txt_ValorOutrasEntidades_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorOutrasEntidades.Validating
        Try
            ' Leaving the field while it still holds the txt_DescCampo text skips formatting and
            ' validation entirely.
            If txt_ValorOutrasEntidades.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
            ' When the typed amount is positive, any error icon on the field is cleared; zero or a
            ' negative amount leaves any existing icon in place.
            If If(txt_ValorOutrasEntidades.Text > 0, True, False) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ValorOutrasEntidades, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.GotFocus
        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento da Parcela.", 0)
    End Sub
    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.LostFocus
        Call SemFocus(Me, txt_DtVencimento, 1)
    End Sub
    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' the date box only accepts what that filter lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtVencimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            ' An empty due date is flagged but not cancelled, so focus can still leave the field;
            ' the picker is not updated in that case.
            If txt_DtVencimento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtVencimento.Text) <> "" Then
                ' If Format_Data rejects the text, Cancel keeps focus in the box and the date
                ' picker keeps its previous value.
                If Not Format_Data(txt_DtVencimento, txt_DtVencimento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Reached only with a non-empty text that Format_Data accepted, so the picker mirrors
            ' the typed due date.
            dtp_Vencimento.Value = CDate(txt_DtVencimento.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_GerarParcelas_Click(sender As Object, e As EventArgs) Handles btn_GerarParcelas.Click
        Try
            ' Loading_Fim in the Finally block runs on every exit path below, including the early
            ' Exit Sub and Return statements.
            Call Loading_Inicia(False)
            ' Carrega Item da Forma de Pagamento
            Dim Rst_Itens As ADODB.Recordset
            Dim Valor_Parcela As Double
            Dim Valor_Parcela_Real As Double
            Dim Valor_Restante As Double
            Dim Valor_Adicional_Parcelas As String
            Dim Percentual_Adicional_Parcelas As String
            Dim text As String = ""
            ' When the Pix panel is shown, a real key must be chosen; the placeholder item counts
            ' as no choice and stops generation with an error icon.
            If pnl_Pix.Visible Then

                If cmb_ChavePix.Text <> "" And cmb_ChavePix.Text <> "Selecione uma Chave Pix." Then

                    text = cmb_ChavePix.Text
                    Provider_Erro(frm_Principal.ErrorProvider, cmb_ChavePix, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, cmb_ChavePix, "Chave Pix obrigatória para a Carteira informada.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Return
                End If

            End If

            ' Installments are generated only once: if the grid already lists any, the click does
            ' nothing.
            If dgv_Detalhamento.RowCount > 0 Then
                Exit Sub
            End If

            If Not IsNumeric(ed_FrPagto.Text) Then
                Exit Sub
            End If
            If Not IsNumeric(ed_Lancamento.Text) OrElse Not IsNumeric(frm_Financeiro_Titulos_APagar.txt_FrPagto.Text) Then
                Exit Sub
            End If
            Dim Codigo_Lancamento As Long = CLng(ed_Lancamento.Text)
            Dim Codigo_Forma_Pagamento As Long = CLng(frm_Financeiro_Titulos_APagar.txt_FrPagto.Text)
            ' The total to split comes from the parent title form, not from this form.
            Valor_Parcela = CDbl(frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text)
            st_Status.Text = "Aguarde... Verificando Valor Adicional."
            ' DoEvents lets the status text repaint before each blocking lookup.
            Application.DoEvents()
            Valor_Adicional_Parcelas = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Codigo_Forma_Pagamento, "", "")
            ' A missing or non-numeric setting is treated as zero, so the later CDbl calls cannot
            ' fail on it.
            If Not IsNumeric(Valor_Adicional_Parcelas) Then
                Valor_Adicional_Parcelas = "0"
            End If
            st_Status.Text = "Aguarde... Verificando % Adicional."
            Application.DoEvents()
            Percentual_Adicional_Parcelas = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Codigo_Forma_Pagamento, "", "")
            If Not IsNumeric(Percentual_Adicional_Parcelas) Then
                Percentual_Adicional_Parcelas = "0"
            End If
            st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            Application.DoEvents()
            Dim NR_METODO_TITULOS_VENCIDO_FIM_SEMANA As String
            NR_METODO_TITULOS_VENCIDO_FIM_SEMANA = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Codigo_Forma_Pagamento, "", "")

            If IsNumeric(NR_METODO_TITULOS_VENCIDO_FIM_SEMANA) Then

            End If
            If Valor_Parcela = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' The percentage surcharge raises the whole total before it is split; for example 100
            ' with 10% becomes 110.
            If CDbl(Percentual_Adicional_Parcelas) > 0 Then
                Valor_Parcela += Valor_Parcela * CDbl(Percentual_Adicional_Parcelas) / 100
            End If
            st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            ' Carteira holds SQL text, either the literal NULL or the typed wallet code, and is
            ' concatenated unquoted into the INSERT.
            Dim Carteira As String = "NULL"

            If Not IsNumeric(ed_Carteira.Text) Then
                Carteira = "NULL"
            Else
                Carteira = ed_Carteira.Text
            End If

            Rst_Itens = New ADODB.Recordset
            With Rst_Itens
                .ActiveConnection = CnBanco
                ' A client-side cursor gives an exact RecordCount, which the split below divides
                ' by.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim Comando As String
            Comando = "SELECT CD_ITEM, " &
                      "NR_DIAS " &
                      "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                      "WHERE (CD_FORMA_PAGAMENTO = " & ed_FrPagto.Text & ")"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Comando)
            Comando = String.Empty
            ' With no day offsets configured for the method, nothing is inserted but the totals
            ' are still reloaded.
            If Rst_Itens.RecordCount > 0 Then

                Dim valorAjusteParcela As Double
                ' Per-method flag, read as a Boolean with False as the fallback, passed on to the
                ' adjustment calculation.
                Dim diferencaPrimeiraParcela As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {Codigo_Forma_Pagamento}", False, False)
                If Valor_Parcela > 0 Then
                    ' Each base installment is truncated, not rounded, to two decimals; for
                    ' example 100 over 3 offsets gives 33.33.
                    Valor_Parcela_Real = Funcoes.Truncate(Valor_Parcela / Rst_Itens.RecordCount, 2)
                    ' Keeps the text up to two digits after the comma of the Standard-formatted
                    ' value, which assumes a comma decimal separator.
                    Valor_Parcela_Real = Microsoft.VisualBasic.Left(Valor_Parcela_Real, InStr(1, Format(Valor_Parcela_Real, "Standard"), ",") + 2)
                    ' The remainder lost to truncation is kept for adjustment: 100 - 33.33 * 3 =
                    ' 0.01, or 110 - 36.66 * 3 = 0.02.
                    Valor_Restante = Format(Valor_Parcela - (Valor_Parcela_Real * Rst_Itens.RecordCount), "0.00")
                End If
                ' A total that is not positive leaves Valor_Parcela_Real at zero and ends in the
                ' no-financial-value message instead of inserts.
                If Valor_Parcela_Real > 0 Then
                    ' Due dates are computed by CalculoDataVencimento from the supplier, payment
                    ' method and entry date on this form.
                    Dim configuracaoCalculodataVencimento As CalculoDataVencimentoOpcoes =
                    New CalculoDataVencimentoOpcoes With {
                    .CodigoCliente = ToLong(ed_Fornecedor.Text, 0),
                    .CodigoFormaPagamento = ToLong(ed_FrPagto.Text, 0),
                    .DataBaseVencimento = ed_DtEntrada.Text
                    }

                    Dim bd = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)()
                    Dim ServicoCalculoDataVencimento As New CalculoDataVencimento(configuracaoCalculodataVencimento)

                    Dim bdAtual = bd

                    ' Takes the first account marked as default for the supplier, if any, for use
                    ' as the DDA account on each installment.
                    Dim contaPadrao = bdAtual.
                    BuscarTodosRegistros(Of Tabelas.AnaliseCreditoContas)(Function(x) x.CodigoEntidade = CDbl(ed_Fornecedor.Text) AndAlso x.ContaPadrao = True).FirstOrDefault()

                    Dim Codigo_conta_corrente_entidade As Object = Nothing

                    If contaPadrao IsNot Nothing Then Codigo_conta_corrente_entidade = contaPadrao.Codigo


                    ' The wallet is looked up by the parent form's wallet code, which can differ
                    ' from the ed_Carteira value stored in CD_CARTEIRA.
                    Dim carteiraSelecionada = bdAtual.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Financeiro.Carteira)(Function(x) x.Codigo = CDbl(frm_Financeiro_Titulos_APagar.txt_Carteira.Text)).FirstOrDefault()

                    While Not Rst_Itens.EOF

                        ' Each offset row yields its due date from the service, given that row's
                        ' NR_DIAS.
                        Dim DataVencimento = ServicoCalculoDataVencimento.ObterProximaDataVencimento(CInt(Rst_Itens.Fields("Nr_Dias").Value))

                        ' AbsolutePosition is 1-based, so the first installment passes 1; the
                        ' remainder, position and flag decide this row's extra amount.
                        valorAjusteParcela = Funcoes.CalcularValorAjusteParcela(Valor_Restante, Rst_Itens.AbsolutePosition, diferencaPrimeiraParcela)

                        Dim DataVencimentoOriginal As String = CDate(frm_Financeiro_Titulos_APagar.txt_DtEmissao.Text).AddDays(Rst_Itens.Fields("Nr_Dias").Value)

                        ' A foreign currency with a positive rate also fills VL_PARCELA_MOEDA; for
                        ' example 33.34 at rate 5 stores 6.668.
                        If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Moeda.Text) And CDbl(frm_Financeiro_Titulos_APagar.txt_VlCotacao.Text) > 0 Then


                            ' Replace swaps a comma decimal separator for a period so the numbers
                            ' read as SQL literals; the Pix key has single quotes doubled.
                            CnBanco.Execute("" & "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                     CD_CARTEIRA,                         DT_VENCIMENTO,                VL_PARCELA,                                                                     VL_PARCELA_MOEDA, CD_ID_CONTA_ANALISE_CREDITO_DDA, DS_CHAVE_PIX) VALUES                                             (" & Codigo_Lancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Rst_Itens.Fields("Cd_Item").Value & "," & Carteira & ", " & "'" & DataVencimento & "'" & ", " & Replace(Valor_Parcela_Real + valorAjusteParcela + CDbl(Valor_Adicional_Parcelas), ",", ".") & ", " & Replace((((Valor_Parcela_Real + valorAjusteParcela) + CDbl(Valor_Adicional_Parcelas)) / CDbl(frm_Financeiro_Titulos_APagar.txt_VlCotacao.Text)), ",", ".") & String.Format(",{0}, {1} )", IIf(carteiraSelecionada.UtilizaContaCorrenteEntidade And Not Codigo_conta_corrente_entidade Is Nothing, Codigo_conta_corrente_entidade, "NULL"), IIf(Not text = "", "'" & Replace(text, "'", "''") & "'", "NULL")))
                        Else
                            ' Same insert without the currency column; the DDA account is written
                            ' only when the wallet uses the entity's account and a default account
                            ' was found.
                            CnBanco.Execute("" & "INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,                 CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                     CD_CARTEIRA,                         DT_VENCIMENTO,                VL_PARCELA, CD_ID_CONTA_ANALISE_CREDITO_DDA, DS_CHAVE_PIX) VALUES                                             (" & Codigo_Lancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Rst_Itens.Fields("Cd_Item").Value & "," & Carteira & ", " & "'" & DataVencimento & "'" & ", " & Replace(Valor_Parcela_Real + valorAjusteParcela + CDbl(Valor_Adicional_Parcelas), ",", ".") & String.Format(",{0}, {1})", IIf(carteiraSelecionada.UtilizaContaCorrenteEntidade And Not Codigo_conta_corrente_entidade Is Nothing, Codigo_conta_corrente_entidade, "NULL"), IIf(Not text = "", "'" & Replace(text, "'", "''") & "'", "NULL")))
                        End If
                        ' NR_PARCELA is taken from the offset row's CD_ITEM, so installment
                        ' numbers follow the payment method's item codes.
                        Rst_Itens.MoveNext()
                    End While
                Else
                    MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If

                ' These values are reset after each generation run.
                Valor_Parcela_Real = 0
                Valor_Restante = 0
                valorAjusteParcela = 0
            End If

            ' Runs whether or not any rows were inserted, so the displayed totals match the
            ' database.
            Call Carrega_Totais_Parcelas()
            Rst_Itens.Close()
            Rst_Itens = Nothing
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Call Loading_Fim(False)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' A double-click on an empty grid is ignored, so CurrentRow is only read when a row
            ' exists.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            ' The chosen installment number and row index go into shared fields before Localizar
            ' is called.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("NR_PARCELA").Value)

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtAceite_Boleto_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAceite_Boleto.GotFocus
        Call ComFocus(Me, txt_DtAceite_Boleto, "Data de Aceite do Boleto.", 0)
    End Sub
    Private Sub txt_DtAceite_Boleto_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAceite_Boleto.LostFocus
        Call SemFocus(Me, txt_DtAceite_Boleto, 1)
    End Sub
    Private Sub txt_DtAceite_Boleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAceite_Boleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtAceite_Boleto_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAceite_Boleto.Validating
        Try
            If txt_VlParcela.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' An empty acceptance date is allowed and clears the error icon; a non-empty one must
            ' pass Format_Data or focus stays.
            If Trim(txt_DtAceite_Boleto.Text) <> "" Then
                If Not Format_Data(txt_DtAceite_Boleto, txt_DtAceite_Boleto.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAceite_Boleto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when a record is loaded, i.e. lbl_ID shows a number.
        If Not IsNumeric(lbl_ID.Text) Then
            Exit Sub
        End If
        ' frm_Nome is set before the search form opens, telling it which form's changes to list.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub txtCarteira_GotFocus(sender As Object, e As EventArgs) Handles txtCarteira.GotFocus
        Call ComFocus(Me, txtCarteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txtCarteira_LostFocus(sender As Object, e As EventArgs) Handles txtCarteira.LostFocus
        Call SemFocus(Me, txtCarteira, 1)
    End Sub

    Private Sub txtCarteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteira.KeyDown
        Try
            ' The configured search key opens the wallet search as if its button had been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then btnCarteira_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
