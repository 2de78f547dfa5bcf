' Handles entry and checking of the invoice form's header fields: client wallet, payment form,
' branch, document number, issue date, freight, other expenses and discount. Validating handlers
' read the box text, query the database through ADODB recordsets or the payment services, fill the
' matching description label, and report problems on the main form's shared ErrorProvider. Setting
' e.Cancel keeps focus in the box. Several handlers share form-level state: txt_DescCampo (a
' matching value skips the lookup), Frm_Nome (assigned before a search dialog opens) and
' X_Alterou_Valores (marks edited totals). The wallet and payment-form steps require a numeric
' client code first, and closing the form consults the same ErrorProvider.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Repositorio
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form


#Region "Carteira"

    ''' <summary>
    ''' A numeric client code is required before anything else; without it the wallet box is
    ''' cleared. A numeric wallet code that differs from txt_DescCampo is looked up, and a match
    ''' becomes the label text after passing through Get_Carteira_Autorizada. e.Cancel is set only
    ''' when the query returns no row.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
            ElseIf txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
            ElseIf txt_Carteira.Text <> txt_DescCampo Then
                If IsNumeric(txt_Carteira.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."

                    ' DoEvents lets the status-bar message paint before the blocking query runs.
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Consulta As New Recordset

                    Rst_Consulta.ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount give the real row count, so the zero
                    ' test below is reliable.
                    Rst_Consulta.CursorLocation = CursorLocationEnum.adUseClient

                    Dim Sql As String

                    ' When validarFiliaisCarteiraPagamento is set, the statement comes from
                    ' ValidarFiliaisCarteira. Otherwise the direct query requires X_SOMENTE_VENDA
                    ' = 1 and X_ATIVO = 1, so an inactive or non-sales wallet reads as not found.
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
                    Else
                        Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                    End If


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Consulta, Sql)

                    Sql = ""

                    If Rst_Consulta.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = Rst_Consulta.Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        ' The plain description read above is replaced by what
                        ' Get_Carteira_Autorizada returns for this wallet box, description and
                        ' client code.
                        lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                    End If

                    Rst_Consulta.Close()
                    Rst_Consulta = Nothing

                    ' Runs for both outcomes of the lookup, after the recordset has been closed.
                    Verificar_Itens_Autorizados_Carteira()

                Else
                    ' Non-numeric text clears the label and flags the box, but does not cancel, so
                    ' focus may still leave.
                    lbl_Carteira.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Frm_Nome must be assigned before Centra_Pesquisa opens the search. The "_Carteira" suffix is
    ''' what separates this caller from the payment-form lookup, which uses "_FrPagto".
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Frm_Nome = Me.Name & "_Carteira"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
                ' After the dialog returns, the label is rebuilt from whatever code txt_Carteira
                ' now holds.
                lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Numeros receives the typed key's code, and its return value becomes the character
        ' actually entered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the search. btn_FrPagto_Click has no Handles
            ' clause, so this key is the only path to it shown here.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: rule validation, deleting existing payments, then the
    ''' discount-percentage check. A ValidarFormaPagamentoExcecao thrown by the rules skips the
    ''' deletion, so payments already recorded survive a rejected payment form. e.Cancel is never
    ''' set here.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
            ElseIf txt_FrPagto.Text <> txt_DescCampo Then

                ValidarRegrasFormaPagamento()

                ExcluirPagamentos()

                Get_Verifica_Percentual_Desconto_FrPagto(0, True, 1)

            End If
        Catch ex As ValidarFormaPagamentoExcecao

            ' Rule failures are shown to the user as information rather than routed to
            ' Trata_Erros. The box is then flagged and its label cleared.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while txt_Codigo is empty, for example on an unsaved note. Otherwise it builds
    ''' a receivable, billing-origin service for that invoice code and removes every payment entry.
    ''' Non-numeric code text would make Convert.ToInt32 throw to the caller.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        If txt_Codigo.Text <> "" Then

            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Faturamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))

            _lancamentoServico.ExcluirTodosPagamentos()

        End If
    End Sub

    ''' <summary>
    ''' The error is cleared first, so a successful validation removes an earlier message. The
    ''' result is kept in _validacaoFormaPagamento for the rest of the form. The Catch rethrows
    ''' unchanged, letting callers react to ValidarFormaPagamentoExcecao.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()

        Try
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim lancamentoValidar As RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()

            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(lancamentoValidar)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            ' "Standard" gives thousands separators and two decimals for the current culture. For
            ' example, a ValorDesconto of 1234.5 shows as "1.234,50" under pt-BR.
            txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Returns early without opening the search when the client code is not numeric. After the
    ''' dialog, rules and payment deletion run only if a code was chosen.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Return
            End If

            Frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then

                ValidarRegrasFormaPagamento()

                ExcluirPagamentos()

            End If

            ' This assignment comes after ValidarRegrasFormaPagamento has written its computed
            ' discount, so the box holds 0 when the percentage check runs.
            txt_VlDesconto.Text = 0
            Get_Verifica_Percentual_Desconto_FrPagto(0, True, 1)

        Catch ex As ValidarFormaPagamentoExcecao

            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

#Region "Filial"

    ''' <summary>
    ''' Branch box handlers follow the same focus, key-filter and search-key pattern as the
    ''' payment-form box.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty box is flagged without cancelling. A numeric code differing from txt_DescCampo is
    ''' looked up, and a miss cancels to keep focus.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf ed_Filial.Text <> txt_DescCampo Then
                If IsNumeric(ed_Filial.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Consulta As New Recordset
                    Dim Sql As String

                    With Rst_Consulta
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The Codigo_Empresa filter makes a branch code that belongs to another
                        ' company read as not found.
                        Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Consulta, Sql)

                        Sql = ""

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        ' Releasing the variable inside With is harmless, because the With block
                        ' keeps its own reference evaluated at entry.
                        Rst_Consulta = Nothing
                    End With

                Else
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The current branch is stored in txt_DescCampo before the search opens. If the box still
    ''' holds that value afterwards, nothing was picked and the method exits. Otherwise it reads the
    ''' branch's active invoice series and validates it.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            Frm_Nome = Me.Name
            txt_DescCampo = ed_Filial.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
            If ed_Filial.Text = txt_DescCampo Then Exit Sub
            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            System.Windows.Forms.Application.DoEvents()
            Dim St_Valor As String
            ' For branch 3 the filter becomes "CD_FILIAL = 3 AND CD_EMPRESA = " plus the company
            ' code plus " AND X_ATIVO = 1". A non-numeric result is treated as no linked series.
            St_Valor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
            If IsNumeric(St_Valor) Then
                Dim Cancel As New CancelEventArgs
                frm_Principal.st_Status.Text = "Buscando dados da Série."
                System.Windows.Forms.Application.DoEvents()
                txt_SerieNF.Text = St_Valor
                ' The series handler is called directly with a fresh CancelEventArgs, and its
                ' Cancel outcome is not read.
                txt_SerieNF_Validating(Me, Cancel)
                ' txt_DescCampo is cleared only on this path. When no series is found, it keeps
                ' the branch code captured above.
                txt_DescCampo = ""
            Else
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_SerieNF.Text = ""
                lbl_SerieNF.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Documento"

    ''' <summary>
    ''' The document number box filters keys through Numeros and has no Validating handler here.
    ''' </summary>
    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Documento.GotFocus
        ComFocus(Me, ed_Documento, "Número do Documento fiscal.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Documento.LostFocus
        SemFocus(Me, ed_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ed_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Data Emissao"

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEmissao.GotFocus
        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEmissao.LostFocus
        SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Whitespace-only text passes neither branch, so it raises no error. Format_Data returning
    ''' False cancels. Otherwise, unless X_Digitacao_Retroativa is set, any date differing from the
    ''' server date (earlier or later) is flagged without cancelling.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                    e.Cancel = True
                Else
                    If Not X_Digitacao_Retroativa Then
                        If CDate(txt_DtEmissao.Text) <> Busca_DataHora_Servidor(1) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data não pode ser diferente da Data Atual.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs only when the TbPermissoes row has X_Alterar True; without it the form closes with no
    ''' prompt. While btn_Editar is disabled the user is asked about saving, and Cancel exits at
    ''' once with the form kept open.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' The provider is cleared before Verifica_ErrorProvider receives it
                            ' below, which decides e.Cancel for every path except Cancel.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This assignment replaces any earlier e.Cancel value on the paths that reach it.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Valor Frete NF"

    ''' <summary>
    ''' Freight and other-expense boxes share one pattern: item check and decimal key filter,
    ''' recalculation on validation, and a change flag.
    ''' </summary>
    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        Try
            ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' Verifica_Itens(False) decides whether the key is suppressed. NumerosD also gets the
        ' focused box's current text, so the decimal filter can take into account what was already
        ' typed.
        e.Handled = Verifica_Itens(False)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        Try
            SemFocus(Me, txt_VlFrete_NF, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Matching txt_DescCampo skips recalculation. Any other value triggers Formata_Campos.
    ''' </summary>
    Private Sub txt_VlFrete_NF_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_NF_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlFrete_NF.TextChanged
        ' Set on every text change, including changes made by code. Nothing in these handlers
        ' resets it.
        X_Alterou_Valores = True
    End Sub

#End Region

#Region "Outras Despesas"

    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens(False)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlOutras.LostFocus
        SemFocus(Me, txt_VlOutras, 1)
    End Sub

    ''' <summary>
    ''' Same early exit and Formata_Campos recalculation as the freight box.
    ''' </summary>
    Private Sub txt_VlOutras_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks edited totals exactly like the freight box does.
    ''' </summary>
    Private Sub txt_VlOutras_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlOutras.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region "Valor Desconto"

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Verifica_Itens(True) runs first. Only when it lets the key through does
        ' Validar_Desconto_Cabecalho_Item, given Vl_Desconto_Itens, get a chance to block it.
        e.Handled = Verifica_Itens(True)

        If Not e.Handled Then
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        ' The character is still mapped by NumerosD even when Handled is True. A suppressed key
        ' never reaches the box either way.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

#End Region

End Class
