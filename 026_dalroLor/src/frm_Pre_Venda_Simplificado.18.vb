' Code-behind for the simplified pre-sale form, covering price-table lookup, the payment-form
' discount ceiling, sale tracking, lot control and lot search. Handlers query the database through
' the shared ADODB connection CnBanco and show progress in frm_Principal's status bar. Lookups and
' child forms exchange values through the shared Variaveis module: frm_Nome and frm_Chamou
' identify the caller, and Codigo_Pesquisado carries the selected code. Input problems are flagged
' with frm_Principal.ErrorProvider. Exceptions in the wrapped handlers go to Trata_Erros along
' with the method name and the form name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The search key configured in Variaveis.Cd_Campo_Pesq opens the price-table search, just as
    ''' the button does.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character code is passed through Numeros, and the code it returns replaces the
    ''' keystroke, so Numeros decides which characters the box accepts.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed price-table code to its description in the header label. Setting e.Cancel
    ''' keeps focus in the box while the code matches no active table.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left alone, with no lookup and no change to
            ' the label or the error icon.
            If txt_Tabela_Preco.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Call Application.DoEvents()
                Dim rec As New Recordset
                Dim strSQL As String
                With rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    strSQL = "" & _
                             "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & _
                           " AND X_ATIVO = 1 "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rec, strSQL)
                    strSQL = String.Empty
                    ' Only tables with X_ATIVO = 1 are found, so an inactive code is rejected the
                    ' same way as an unknown one.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco_Cabecalho.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rec = Nothing
            Else
                ' Non-numeric text, including an empty box, clears the description and any error
                ' icon and does not cancel, so the user can leave the field.
                lbl_Tabela_Preco_Cabecalho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed discount against the selected payment form's VL_MAXIMO_DESCONTO and asks
    ''' for authorization when it is exceeded. The limit applies only when X_Verifica_Valor is True
    ''' and Variaveis.X_Autorizou_Credito is not already set.
    ''' </summary>
    Private Sub Verificar_Percentual_Desconto_Forma_Pagamento(Optional X_Verifica_Valor As Boolean = False)
        Try
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
                Call Application.DoEvents()
                Dim rec As New Recordset
                Dim strSQL As String = ""
                With rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                    ' The X_SOMENTE_VENDA = 1 filter means a payment form without that flag
                    ' returns no row, so no ceiling is applied.
                    strSQL = String.Format("SELECT VL_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0} AND (X_SOMENTE_VENDA = 1)", txt_FrPagto.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rec, strSQL)
                    strSQL = String.Empty
                    If .RecordCount > 0 Then
                        If Not Variaveis.X_Autorizou_Credito Then
                            If X_Verifica_Valor Then
                                Dim Vl_Maximo_Desc As Double = .Fields("VL_MAXIMO_DESCONTO").Value
                                ' The text is converted to Double implicitly, so a non-numeric
                                ' discount raises an exception that is handled by Trata_Erros.
                                Dim Vl_Desconto As Double = txt_VlDesconto.Text
                                ' A ceiling of zero turns the check off. For example, with a
                                ' ceiling of 50, a discount of 60 triggers the warning, while 50
                                ' or any value under a ceiling of 0 passes.
                                If Vl_Maximo_Desc > 0 And Vl_Desconto > Vl_Maximo_Desc Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                            "Valor Máximo de Desconto Configurado: " & Vl_Maximo_Desc, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    ' The "_Desconto" suffix on frm_Chamou tells
                                    ' frm_Autoriza_Credito what it is authorizing. The result is
                                    ' read back from Variaveis.X_Autorizou_Credito once the form
                                    ' returns.
                                    Variaveis.frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not Variaveis.X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        ' When authorization is refused, the discount is reset to
                                        ' 0 and focus returns to it so the user must enter a new
                                        ' value.
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Formata_Campos runs whenever the payment-form code is numeric, whether or
                    ' not a row was found.
                    Formata_Campos()
                    .Close()
                End With
                rec = Nothing
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the seller registration as an MDI child. Codigo_Pesquisado is set only for a numeric
    ''' code, so otherwise it keeps whatever value it already held.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txt_Vendedor.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    ''' <summary>
    ''' Works like the seller link but also records this form in frm_Chamou before opening the
    ''' price-table registration.
    ''' </summary>
    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txt_Tabela_Preco.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

    ''' <summary>
    ''' Lists the invoices, internal entries and fiscal coupon generated from the saved pre-sale
    ''' shown in lbl_Cod, or warns when none exist.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(sender As Object, e As EventArgs) Handles btn_Rastreamento.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            Dim st_Nota_Fatura As String = ""
            Dim st_CupomFiscal As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            Call Application.DoEvents()
            Dim rec As New Recordset
            Dim strSQL As String = ""
            With rec
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The pre-sale code can appear in CD_PRE_VENDA or inside the
                ' CD_PRE_VENDAS_IMPORTADAS text. The text is padded with spaces so a code at
                ' either end still has a non-digit on both sides. For example, " 12,123 " matches
                ' code 123, but a value holding only 1234 does not.
                strSQL = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_ORCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO " & _
                         "WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") OR " & _
                         "(' ' + CD_PRE_VENDAS_IMPORTADAS + ' ' LIKE '%[^0-9]" & lbl_Cod.Text & "[^0-9]%')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rec, strSQL)
                strSQL = String.Empty
                If .RecordCount > 0 Then
                    ' Every invoice number found is appended, and the row's entry number is added
                    ' to the same text. A row with only an entry number starts the text with
                    ' "Lançamento Nr." when nothing has been collected yet.
                    Do While Not .EOF
                        If IsNumeric(.Fields("NR_DOCUMENTO").Value) And String.IsNullOrEmpty(st_Nota_Fatura) Then
                            st_Nota_Fatura = "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value & vbTab ' Nota Emitida ou não Autorizada
                        ElseIf IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                            st_Nota_Fatura &= "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value & vbTab ' Nota Emitida ou não Autorizada
                        End If
                        If Trim(st_Nota_Fatura) <> "" Then
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                                st_Nota_Fatura = st_Nota_Fatura & " " & " Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & vbNewLine  ' Nota Não Fiscal de Venda
                            End If
                        Else
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                                st_Nota_Fatura = "Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & vbNewLine  ' Nota Não Fiscal de Venda
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If
                frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                Call Application.DoEvents()
                ' The PDV record is located first by CD_PRE_VENDA, and its CD_PDV is then used to
                ' read the coupon number and printer series.
                st_CupomFiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_PDV", "TBL_PDV", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                If IsNumeric(st_CupomFiscal) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                    Call Application.DoEvents()
                    ' The recordset is closed before it is reused, because it is still open from
                    ' the invoice query.
                    If .State = 1 Then .Close()
                    strSQL = "SELECT NR_SERIE, NR_CUPOM_FISCAL FROM DBO.TBL_PDV WHERE CD_PDV = " & st_CupomFiscal
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rec, strSQL)
                    strSQL = String.Empty
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("NR_CUPOM_FISCAL").Value) Then
                            st_CupomFiscal = "Lançamento em Cupom Fiscal Nr.: " & .Fields("NR_CUPOM_FISCAL").Value & " Impressora: " & .Fields("NR_SERIE").Value
                        End If
                    End If
                End If
                Fechar_Recordset(rec)
            End With
            rec = Nothing
            Dim Mensagem As String = ""
            ' The heading is added only when there is something to show, so an empty result goes
            ' straight to the not-found message.
            If Trim(st_Nota_Fatura) <> "" Or Trim(st_CupomFiscal) <> "" Then
                Mensagem = "Detalhes do Rastreamento." & vbNewLine & vbNewLine
            End If
            If Trim(Mensagem) <> "" Then
                If Trim(st_Nota_Fatura) <> "" Then
                    Mensagem = Mensagem & vbNewLine & st_Nota_Fatura
                End If
                If Trim(st_CupomFiscal) <> "" Then
                    Mensagem = Mensagem & vbNewLine & st_CupomFiscal
                End If
                MsgBox(Mensagem, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("NENHUM REGISTRO LOCALIZADO!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether lot lookup applies to a material. The result is False when neither the
    ''' company nor the material uses lot control, and otherwise equals the billing configuration's
    ''' UtilizaGerenciamentoLotes. For example, a company without lot control, a material that
    ''' controls lots and a configuration flag of True give True.
    ''' </summary>
    Private Function ValidaBuscaLotes(ByVal codigoMaterial As String) As Boolean
        Try
            If IsNumeric(codigoMaterial) Then
                Dim lancamentoConfiguracao = _faturamentoConfiguracao.ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                Dim utilizaGerenciamentoLotesEmpresa = lancamentoConfiguracao.UtilizaGerenciamentoLotes

                Dim material = _materialRepositorio.BuscarMaterial(codigoMaterial)
                ' A material code that finds no material is treated as one that does not control
                ' lots.
                Dim materialControlaLote = Not IsNothing(material) AndAlso material.ControleEstoqueLote

                If (Not ObterConfiguracaoGerenciamentoLotesEmpresa() And Not materialControlaLote) Then
                    Return False
                End If
                Return utilizaGerenciamentoLotesEmpresa
            Else
                Return False
            End If
        Catch ex As Exception
            ' The Catch block sets no return value, so after an error the function returns False,
            ' the default for Boolean.
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads the company's UsaControleLotes flag for Variaveis.Codigo_Empresa.
    ''' </summary>
    Private Function ObterConfiguracaoGerenciamentoLotesEmpresa() As Boolean
        Dim empresa = _empresaRepositorio.ObterEmpresa(Variaveis.Codigo_Empresa)
        Return empresa.UsaControleLotes
    End Function

    ''' <summary>
    ''' Builds a PreVenda from the form's fields and wraps it as an inclusion request for
    ''' payment-form validation under the FaturamentoPreVendaSimplificado origin.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        ' CDbl and Convert.ToInt32 throw on non-numeric discount or payment-form text. A
        ' non-numeric client or pre-sale code becomes 0 instead.
        Dim prevenda = New Mivorio.Empresarial.Entities.Faturamento.PreVenda.PreVenda With {
            .ValorDesconto = CDbl(txt_VlDesconto.Text),
            .CodigoEntidade = IIf(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0),
            .ValorMateriais = ed_VlProdutos.Text,
            .CodigoEmpresa = Variaveis.Codigo_Empresa,
            .CodigoFilial = Variaveis.Codigo_Filial,
            .CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text),
            .Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)
        }

        ' As a side effect, _lancamentoValidacoes is replaced with a new validation service built
        ' on the same pre-sale.
        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.FaturamentoPreVendaSimplificado, prevenda)

        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento() With {
            .Lancamento = prevenda,
            .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.FaturamentoPreVendaSimplificado,
            .CodigoUsuarioLogado = Variaveis.Codigo_Usuario,
            .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
        }
    End Function

    ''' <summary>
    ''' The search key opens the lot search, and Enter saves the current item after the user
    ''' confirms it.
    ''' </summary>
    Private Sub txtLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLote.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btnLote_Click(sender, e)

        If e.KeyCode = Keys.Enter Then
            If IsNumeric(txtLote.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
            End If
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                      My.Application.Info.Title) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            ' When the saved pre-sale already has a fiscal coupon number in TBL_PDV, the item is
            ' not saved. Instead, the pre-sale is reloaded through Localizar so the screen shows
            ' its stored state.
            If IsNumeric(lbl_Cod.Text) Then
                Dim X_PreVenda As String = ""
                X_PreVenda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                If IsNumeric(X_PreVenda) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                           "Cupom Fiscal Nr.: " & X_PreVenda, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    Else
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                        Call Localizar()

                        Exit Sub
                    End If
                End If
            End If
            ' Gravar_Itens(0) runs when there is no saved pre-sale code or no linked coupon.
            Call Gravar_Itens(0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the generic search over TBL_LOTES with code and name columns, then shows the chosen
    ''' lot.
    ''' </summary>
    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
        Dim parametros = New ParametrosPesquisa With {
            .tituloFormulario = "Pesquisa de Lotes"
        }
        parametros.AdicionarColunaGrid("Código", "CD_LOTE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_LOTE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_LOTES"
        parametros.sqlPesquisa = "SELECT * FROM TBL_LOTES"

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)

        Variaveis.frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset before the modal dialog so that a value left by an earlier
        ' search is not taken as this one's result. It is read back after ShowDialog returns.
        Variaveis.Codigo_Pesquisado = 0
        pesquisa.ShowDialog()

        BuscaPesquisaSecundariaLote(Variaveis.Codigo_Pesquisado)
    End Sub

    ''' <summary>
    ''' For a numeric code, BuscaNomePesquisaSecundaria fills lblLote and txtLote from TBL_LOTES
    ''' using DS_LOTE and CD_LOTE. Any other value clears the lot description.
    ''' </summary>
    Private Sub BuscaPesquisaSecundariaLote(ByVal codigoLote As String)
        Try
            If IsNumeric(codigoLote) Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoLote, "TBL_LOTES", lblLote, txtLote, "DS_LOTE", "CD_LOTE", "", True, False)
            Else
                lblLote.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Typed characters are filtered through Numeros, the same way as in the price-table box.
    ''' </summary>
    Private Sub txtLote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtLote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLote.Validating

    End Sub

End Class
