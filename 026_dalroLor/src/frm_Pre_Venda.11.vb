' Runs part of a pre-sale form. It checks a typed price table code against the database and shows
' its description, and it opens the price table and salesperson lookup or registration forms. It
' also traces which invoices, postings and fiscal coupons came from the current pre-sale, and
' builds the object used to validate the payment method. Queries use the shared connection CnBanco
' through Abrir_RecordSet, and handler errors go to Trata_Erros with the method name. Before
' another form is shown, the handlers set the shared variables frm_Nome, frm_Chamou and
' Codigo_Pesquisado, which is how they pass data to that form.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and the label
            ' and error icon keep their current state.
            If txt_Tabela_Preco.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text, including an empty box, is not an error here: it clears the
            ' description label and the error icon, so focus can leave the box.
            If IsNumeric(txt_Tabela_Preco.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' DoEvents lets the status bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim RS As New ADODB.Recordset
                Dim SQL As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only active rows (X_ATIVO = 1) match, so the code of an inactive table is
                    ' reported as not found.
                    SQL = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    ' RecordCount is reliable because the cursor location was set to client-side
                    ' above.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid code or non-numeric text
                        ' is entered.
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = !DS_TABELA_PRECO
                        ' An empty message clears any error icon left by an earlier failed
                        ' validation.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RS = Nothing
                End With
            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            ' frm_Nome takes the first 17 characters of this form's name before the price table
            ' search form is shown.
            frm_Nome = Mid(Me.Name, 1, 17)
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        ' If the box is not numeric, Codigo_Pesquisado is not reset and keeps its previous value
        ' when the salesperson form opens.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Vendedor.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' frm_Chamou records this form's name along with the code, before the price table
        ' registration form is shown.
        frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Tabela_Preco.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

    Private Sub btn_Rastreamento_Click(sender As Object, e As EventArgs) Handles btn_Rastreamento.Click
        Try
            ' When lbl_Cod is not numeric, the handler does nothing and shows no message.
            If IsNumeric(lbl_Cod.Text) = True Then
                Dim Aux As String = ""
                Dim Codigo_Pdv As String = ""
                frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
                Application.DoEvents()
                Dim RS As New ADODB.Recordset
                Dim SQL As String = ""
                Dim SQL2 As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Finds invoices linked directly by CD_PRE_VENDA, or whose
                    ' CD_PRE_VENDAS_IMPORTADAS text holds the code as a whole number. The spaces
                    ' and [^0-9] on both sides stop partial matches: for code 12, " 5,12,30 "
                    ' matches but " 5,112 " does not.
                    SQL = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_ORCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") OR (' ' + CD_PRE_VENDAS_IMPORTADAS + ' ' LIKE '%[^0-9]" & lbl_Cod.Text & "[^0-9]%')"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        Do Until .EOF = True
                            ' Every row with a numeric NR_DOCUMENTO adds an invoice line ending in
                            ' a tab. Both branches produce the same text, since Aux is empty in
                            ' the first one.
                            If IsNumeric(!NR_DOCUMENTO) = True And String.IsNullOrEmpty(Aux) Then
                                Aux = "Nota Fiscal de Venda Nr.: " & !NR_DOCUMENTO & vbTab
                            ElseIf IsNumeric(!NR_DOCUMENTO) = True Then
                                Aux = Aux & "Nota Fiscal de Venda Nr.: " & !NR_DOCUMENTO & vbTab
                            End If
                            ' A posting number is appended when Aux already has text, even text
                            ' from earlier rows. Example: row NR_DOCUMENTO 100, CD_LANCAMENTO 7
                            ' gives "Nota Fiscal de Venda Nr.: 100<tab>  Lançamento Nr.: 7"; a
                            ' next row with no number but CD_LANCAMENTO 8 then appends "
                            ' Lançamento Nr.: 8".
                            If Trim(Aux) <> "" Then
                                If IsNumeric(!CD_LANCAMENTO) = True Then
                                    Aux = Aux & "  Lançamento Nr.: " & !CD_LANCAMENTO & vbNewLine
                                End If
                            Else
                                If IsNumeric(!CD_LANCAMENTO) = True Then
                                    Aux = "Lançamento Nr.: " & !CD_LANCAMENTO & vbNewLine
                                End If
                            End If
                            .MoveNext()
                        Loop
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                    Application.DoEvents()
                    ' Codigo_Pdv first holds the CD_PDV found for this pre-sale, and later becomes
                    ' the coupon text shown in the message.
                    Codigo_Pdv = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                "",
                                "CD_PDV",
                                "TBL_PDV",
                                "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                    If IsNumeric(Codigo_Pdv) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                        Application.DoEvents()
                        ' The recordset is still open from the invoice query (State 1 is open), so
                        ' it is closed before the coupon query reuses it.
                        If .State = 1 Then
                            .Close()
                        End If
                        SQL = "SELECT NR_SERIE, NR_CUPOM_FISCAL FROM DBO.TBL_PDV WHERE CD_PDV = " & Codigo_Pdv
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                        SQL = String.Empty
                        If .RecordCount > 0 Then
                            If IsNumeric(!NR_CUPOM_FISCAL) = True Then
                                ' Only a numeric coupon number replaces the code with descriptive
                                ' text; otherwise the bare CD_PDV value is what appears in the
                                ' message.
                                Codigo_Pdv = "Lançamento em Cupom Fiscal Nr.: " & !NR_CUPOM_FISCAL & " Impressora: " & !NR_SERIE
                            End If
                        End If
                    End If
                    Fechar_Recordset(RS)
                    RS = Nothing
                End With

                ' SQL2 is reused here as the message text, not as a query.
                SQL2 = ""
                If Trim(Aux) <> "" Or Trim(Codigo_Pdv) <> "" Then
                    SQL2 = "Detalhes do Rastreamento." & vbNewLine & vbNewLine
                End If
                If Trim(SQL2) <> "" Then
                    If Trim(Aux) <> "" Then
                        SQL2 = SQL2 & vbNewLine & Aux
                    End If
                    If Trim(Codigo_Pdv) <> "" Then
                        SQL2 = SQL2 & vbNewLine & Codigo_Pdv
                    End If
                    MsgBox(SQL2, vbInformation, My.Application.Info.Title)
                Else
                    ' Shown when the search found neither invoice or posting lines nor any PDV
                    ' value.
                    MsgBox("NENHUM REGISTRO LOCALIZADO!", vbExclamation, My.Application.Info.Title)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a PreVenda entity from the form fields and stores a new validation service built on it
    ''' in _lancamentoValidacoes. It then returns that same entity with origin PreVenda, the
    ''' logged-in user and the Inclusao operation. Discount, products and payment fields are
    ''' converted without checks, so non-numeric text throws to the caller; customer and code fall
    ''' back to 0.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento

        Dim lanc As New Mivorio.Empresarial.Entities.Faturamento.PreVenda.PreVenda
        lanc.ValorDesconto = CDbl(txt_VlDesconto.Text)
        lanc.CodigoEntidade = If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0)
        lanc.ValorMateriais = CDec(ed_VlProdutos.Text)
        lanc.CodigoEmpresa = Variaveis.Codigo_Empresa
        lanc.CodigoFilial = Variaveis.Codigo_Filial
        lanc.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        lanc.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' The field keeps the service for later use, and the service shares the same lanc instance
        ' as the returned object.
        Me._lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(
                                                                                                    Repositorio,
                                                                                                    Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PreVenda,
                                                                                                     lanc
                                                                                                     )

        Dim objetoRetorno = New RetornoValidacaoFormaPagamento() With {
                    .Lancamento = lanc,
                    .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PreVenda,
                    .CodigoUsuarioLogado = Variaveis.Codigo_Usuario,
                    .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
                }

        Return objetoRetorno
    End Function

End Class
