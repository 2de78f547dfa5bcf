' Event handlers and validation for part of a simplified invoice form: the payment-method, branch,
' issue-date, freight, other-values and discount fields, plus form closing and a
' product-conference check. Several handlers share the form-level text txt_DescCampo, which holds
' a field's earlier value so that a Validating handler can skip work when nothing changed, and the
' flag X_Alterou_Valores, which every value field sets on any text change. Discount entry flows
' from ValidarDesconto through ValidarDescontoItensPromocao, which excludes quantity-discounted
' items via ValidarItensDescontoQuantidade and spreads the discount across items in proportion to
' their totals. Items pushed below their minimum sale price go to
' ExibirMensagemItensDescontoPromocao, which ends in an authorization prompt from
' VerificarAutorizacaoDesconto.
Imports System.Text
Imports System.Linq
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda.Helpers
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Credito
Imports Mivorio.Empresarial.Entities.Enum

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region " Declarações "

#End Region

    ''' <summary>
    ''' Lets the user pick a payment method, but only after a numeric customer code is present. If
    ''' validation raises ValidarFormaPagamentoExcecao, the message is shown, the payment field is
    ''' flagged and its description label is emptied; any other exception goes to Trata_Erros.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Unlike btn_Filial_Click, which uses the bare form name, this lookup is opened with
            ' the "_FrPagto" suffix on frm_Nome.
            frm_Nome = Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ' An empty payment field after the lookup means nothing was chosen, so the rule check
            ' and the removal of existing payments are both skipped.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ExcluirPagamentos()
            End If

        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, _
                     "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its character code, so
        ' filtering happens before the character reaches the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' Marking every key as handled first stops the text box from also processing the
            ' navigation keys handled below.
            e.Handled = True

            ' The configurable search key Cd_Campo_Pesq opens the same branch lookup as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If

            If e.Shift AndAlso e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(sender, False, True, True, True)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed branch code against TBL_EMPRESAS_FILIAIS for the current company and shows
    ''' its description in lbl_Filial.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating

        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' btn_Filial_Click stores the pre-lookup text in txt_DescCampo, so an unchanged value
            ' skips the database query here.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            Dim codigoFilial As Long

            ' The code is parsed as Long and written with the invariant culture, so only digits
            ' reach the SQL text. Non-numeric input falls to the Else branch, which empties the
            ' label.
            If Long.TryParse(ed_Filial.Text, codigoFilial) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFilial As New ADODB.Recordset
                Dim Qr_Sql As String

                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Qr_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                             "WHERE CD_FILIAL = " & codigoFilial.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, TbFilial, Qr_Sql)

                    Qr_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus on the field until a code with a matching branch
                        ' row is entered.
                        e.Cancel = True

                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        ' Passing an empty message resets the error shown for this field once the
                        ' branch is found.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    TbFilial = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch lookup and, when the branch changed, loads that branch's active invoice
    ''' series (X_ATIVO = 1) into txt_SerieNF.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            Dim Texto As String

            frm_Nome = Name
            ' Saves the current text before the lookup, so an unchanged selection leads to the
            ' early exit below. On that exit txt_DescCampo keeps this value.
            txt_DescCampo = Me.ed_Filial.Text

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            If Me.ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
            Application.DoEvents()

            Dim codigoFilial As Long

            If Long.TryParse(ed_Filial.Text, codigoFilial) Then
                Texto = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, "CD_SERIE",
                                           "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS",
                                           "CD_FILIAL = " & codigoFilial.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
            Else
                Texto = String.Empty
            End If

            ' A numeric result means an active series exists. Anything else, including the empty
            ' text from an unparsable branch code, shows the warning and empties both series
            ' controls.
            If IsNumeric(Texto) Then
                Dim e_ As New System.ComponentModel.CancelEventArgs

                frm_Principal.st_Status.Text = "Buscando dados da Série."
                Application.DoEvents()

                Me.txt_SerieNF.Text = Texto

                ' Runs the series field's Validating handler directly with a fresh
                ' CancelEventArgs, so the series description loads without the user having to
                ' visit that field.
                Call Me.txt_SerieNF_Validating(Me, e_)
                ' Reset afterwards so later Validating handlers do not treat their values as
                ' unchanged.
                txt_DescCampo = ""

            Else
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.txt_SerieNF.Text = ""
                Me.lbl_SerieNF.Text = ""

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, Me.txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, Me.txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Same character filtering as the branch field, using Numeros on the key's character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        ValidarDataEmissao()
    End Sub

    ''' <summary>
    ''' Requires a date. When Format_Data accepts it and X_Digitacao_Retroativa is off, the date
    ''' must equal the server date from Busca_DataHora_Servidor(1), compared as text. When
    ''' retroactive entry is allowed, any accepted date passes.
    ''' </summary>
    Private Sub ValidarDataEmissao()

        Try
            If Me.txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(Me.txt_DtEmissao.Text) <> "" Then
                If Format_Data(Me.txt_DtEmissao, Me.txt_DtEmissao.Text) Then
                    If Not X_Digitacao_Retroativa Then
                        If Me.txt_DtEmissao.Text <> Busca_DataHora_Servidor(1) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao, "A Data não pode ser diferente da Data Atual.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When the user may alter records and btn_Editar is disabled, the form treats the record as
    ''' unsaved and asks Yes/No/Cancel, with Cancel as the default button.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Simplificado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim X_Resp As MsgBoxResult

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not Me.btn_Editar.Enabled Then
                    X_Resp = MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?",
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Select Case X_Resp
                        ' Cancel stops the close and returns right away, so the ErrorProvider
                        ' check below does not run.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0, False)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Discarding releases the product-conference form. The form disposes
                            ' itself only when the MDI parent is closing.
                            DescartarTelaConferencia()
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                            Exit Select
                        Case Else
                    End Select
                End If
                ' For Yes, No and users without X_Alterar rights (this line is skipped for the
                ' latter), whether the close goes ahead is decided by the result of
                ' Verifica_ErrorProvider, not by the earlier answer alone.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the field to Nothing after Dispose means a second call finds nothing and does not
    ''' dispose the same form again.
    ''' </summary>
    Private Sub DescartarTelaConferencia()
        If _frmConferenciaProdutosNotaFiscal IsNot Nothing Then
            _frmConferenciaProdutosNotaFiscal.Dispose()
            _frmConferenciaProdutosNotaFiscal = Nothing
        End If
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' Verifica_Itens(False) decides whether the keystroke is blocked. NumerosD then filters
        ' the character against the active control's current text.
        e.Handled = Verifica_Itens(False)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.TextChanged
        ' Any edit of a value field raises X_Alterou_Valores. No handler shown here clears it.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        Call ComFocus(Me, Me.txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens(False)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, Me.txt_VlOutras, 1)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            ' Skips reformatting when the text matches the value saved in txt_DescCampo.
            If txt_VlOutras.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlOutras_TextChanged(sender As Object, e As EventArgs) Handles txt_VlOutras.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, Me.txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    ''' <summary>
    ''' Discount keys pass two gates: Verifica_Itens(True), then, only if that allowed the key,
    ''' Validar_Desconto_Cabecalho_Item against the items' discount total Vl_Desconto_Itens.
    ''' </summary>
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.Handled = Verifica_Itens(True)

        If Not e.Handled Then
            e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, Me.txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        ValidarDesconto()
    End Sub

    ''' <summary>
    ''' Handles a changed header discount: it formats the fields, runs the promotion and
    ''' minimum-price check when X_Permite_Desconto_Item_Promocao is off, applies the discount, and
    ''' checks the resulting percentage against the payment method.
    ''' </summary>
    Private Sub ValidarDesconto()
        Try
            If Me.txt_VlDesconto.Text = txt_DescCampo Then Exit Sub

            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            Call Formata_Campos()

            If Not X_Permite_Desconto_Item_Promocao Then
                ' A failed check stops here, so the discount is neither applied nor checked
                ' against the payment method.
                If Not ValidarDescontoItensPromocao() Then
                    Exit Sub
                End If
            End If

            Call Zerar_Desconto_Cabecalho_Item(Me.txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 0)

            ' The percentage is taken of the invoice total, for example 15 on a total of 300 gives
            ' 5. With a total of 0, Double division gives Infinity or NaN rather than an error.
            Pr_Desconto = CDbl(txt_VlDesconto.Text) / CDbl(ed_vlTotalNf.Text) * 100

            Call Get_Verifica_Percentual_Desconto_FrPagto(Pr_Desconto, True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CD_ITEM codes of the current entry's items whose quantity falls inside a
    ''' quantity-discount range of their material (BETWEEN includes both ends). On an exception it
    ''' reports through Trata_Erros and returns Nothing.
    ''' </summary>
    Public Function ValidarItensDescontoQuantidade() As List(Of String)
        Try
            Dim itensDescontoQuantidade As New ADODB.Recordset
            With itensDescontoQuantidade
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim listaItens As New List(Of String)()
            Dim sql As New StringBuilder(436)

            sql.AppendLine("SELECT ITEM.CD_ITEM")
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS ITEM")
            sql.AppendLine("INNER JOIN TBL_MATERIAIS ON ITEM.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
            sql.AppendLine("INNER JOIN TBL_MATERIAIS_DESCONTO_QUANTIDADE ON TBL_MATERIAIS_DESCONTO_QUANTIDADE.CD_MATERIAL = ITEM.CD_MATERIAL AND")
            sql.AppendLine("ITEM.NR_QUANTIDADE BETWEEN TBL_MATERIAIS_DESCONTO_QUANTIDADE.NR_QUANTIDADE AND TBL_MATERIAIS_DESCONTO_QUANTIDADE.NR_QUANTIDADE_FINAL")
            sql.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", Me.lbl_Cod.Text))

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, itensDescontoQuantidade, sql.ToString())

            ' With no rows the loop is skipped and an empty list is returned.
            If itensDescontoQuantidade.RecordCount > 0 Then
                While itensDescontoQuantidade.EOF = False
                    listaItens.Add(itensDescontoQuantidade.Fields("CD_ITEM").Value)
                    itensDescontoQuantidade.MoveNext()
                End While
            End If
            itensDescontoQuantidade.Close()
            itensDescontoQuantidade = Nothing
            Return listaItens

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the header discount may be spread over the non-promotional items. It
    ''' returns False when no entry code exists or when an item's share would reach zero or below. A
    ''' below-minimum item also gives False unless authorization is granted. An exception also
    ''' yields False, the Boolean default.
    ''' </summary>
    Private Function ValidarDescontoItensPromocao() As Boolean
        Try
            If Me.lbl_Cod.Text = "" Then
                ValidarDescontoItensPromocao = False
                Exit Function
            End If

            ' Text compared in comma-decimal form; a zero discount needs no check.
            If Me.txt_VlDesconto.Text = "0,00" Then
                ValidarDescontoItensPromocao = True
                Exit Function
            End If

            Dim itens As New ADODB.Recordset
            Dim listaMateriais As New List(Of String)()

            With itens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim sql As New StringBuilder(215)
            sql.AppendLine("SELECT TBL_MATERIAIS.CD_MATERIAL, VL_MINIMO_VENDA, VL_TOTAL, CD_ITEM,")
            ' The subquery totals all non-promotional items of the same entry, giving the base
            ' that each item's share of the discount is taken from.
            sql.AppendLine("(SELECT SUM(VL_TOTAL) FROM TBL_NOTAS_FATURAMENTO_ITENS FAT")
            sql.AppendLine("WHERE FAT.CD_LANCAMENTO = ITEM.CD_LANCAMENTO AND X_PROMOCAO = 0) AS VL_TOTAL_PRODUTOS ")
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS ITEM")
            sql.AppendLine("INNER JOIN TBL_MATERIAIS ON ITEM.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
            sql.AppendLine(String.Format("WHERE X_PROMOCAO = 0 AND CD_LANCAMENTO = {0}", Me.lbl_Cod.Text))

            ' Items already within a quantity-discount range are left out of the proration, but
            ' the subquery total still includes them.
            If ValidarItensDescontoQuantidade().Count > 0 Then
                sql.AppendLine(String.Format("AND CD_ITEM NOT IN ({0})", String.Join(",", ValidarItensDescontoQuantidade())))
            End If

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, itens, sql.ToString())

            Dim descontoRateado As Double

            If itens.RecordCount > 0 Then
                While itens.EOF = False
                    ' Each item's share is its total divided by the products' total, times the
                    ' discount. For example, with item 30, products 100 and discount 10, the share
                    ' is 3.00, leaving 27.
                    descontoRateado = CDbl(itens.Fields("VL_TOTAL").Value) / CDbl(itens.Fields("VL_TOTAL_PRODUTOS").Value) * CDbl(Me.txt_VlDesconto.Text)
                    ' One item falling to zero or below rejects the whole discount at once. For
                    ' example, an item of 5 with products 100 and discount 600 has a share of 30,
                    ' leaving -25.
                    If CDbl(itens.Fields("VL_TOTAL").Value) - Math.Round(descontoRateado, 2) <= 0 Then
                        MsgBox("VALOR MENOR QUE MÍNIMO PERMITIDO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, _
                            "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)
                        itens.Close()
                        itens = Nothing

                        ValidarDescontoItensPromocao = False
                        Exit Function
                    End If

                    ' An item that stays positive but falls below VL_MINIMO_VENDA is only
                    ' collected. In the example above, a minimum of 28 would list that material,
                    ' since 27 is below it.
                    If CDbl(itens.Fields("VL_TOTAL").Value) - Math.Round(descontoRateado, 2) < itens.Fields("VL_MINIMO_VENDA").Value Then
                        listaMateriais.Add(itens.Fields("CD_MATERIAL").Value)
                    End If
                    itens.MoveNext()
                End While

                itens.Close()
                itens = Nothing

                If ExibirMensagemItensDescontoPromocao(listaMateriais) = False Then
                    ValidarDescontoItensPromocao = False
                    Exit Function
                Else
                    ' The jump only sets the True result; the list was already accepted, either
                    ' because it was empty or because authorization was granted.
                    GoTo usuarioTemPermissao
                End If

            Else
                ' Reached when no non-promotional, non-quantity-discounted item exists, so the
                ' discount cannot be spread and is refused.
                MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, _
                                   "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)
                itens.Close()
                itens = Nothing

                ValidarDescontoItensPromocao = False
                Exit Function
            End If

usuarioTemPermissao:
            ValidarDescontoItensPromocao = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' An empty list passes without any prompt. Otherwise it shows one line per listed material and
    ''' returns the outcome of the authorization prompt.
    ''' </summary>
    Private Function ExibirMensagemItensDescontoPromocao(itens As List(Of String)) As Boolean
        Try
            If itens.Count = 0 Then
                Return True
            End If
            Dim mensagem = ""

            For Each codigoMaterial In itens
                mensagem += String.Format("VALOR DE VENDA DO ITEM {0}", codigoMaterial) + vbNewLine
            Next

            MsgBox(String.Format("{0} ", mensagem) & vbNewLine & "MENOR QUE MÍNIMO PERMITIDO!", MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
            If Not VerificarAutorizacaoDesconto() Then
                Return False
            End If
            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sets frm_Chamou with the "_Valor_Minimo_Venda" suffix, opens frm_Autoriza_Credito without
    ''' maximizing it, and reads the shared flag X_Autorizou_Credito once that call returns. A
    ''' denial flags the discount field; a grant sets an empty message on it.
    ''' </summary>
    Private Function VerificarAutorizacaoDesconto() As Boolean
        Try

            frm_Chamou = Name & "_Valor_Minimo_Venda"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If Not X_Autorizou_Credito Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, _
                                   "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)

                Return False
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)

            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function

    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As EventArgs) Handles txt_VlDesconto.TextChanged
        X_Alterou_Valores = True
    End Sub

    ''' <summary>
    ''' Returns True only when the user is not required to check products or when none are left
    ''' unchecked for this entry. Otherwise it offers to open the check now, and both answers return
    ''' False.
    ''' </summary>
    Private Function ValidarConferenciaProduto() As Boolean
        Dim quantidadeProdutosNaoConferidos As Decimal = _notaVendaServico.QuantidaProdutosAConferir(CInt(Me.lbl_Cod.Text))

        If _usuario.ObrigarConferirProdutos And quantidadeProdutosNaoConferidos > 0 Then
            ' IIf gives "" for exactly one product and "s" otherwise, so 1 reads "Produto não
            ' Conferido" and 3 reads "Produtos não Conferidos".
            Dim mensagemProdutoPluralSingular As Object = IIf(quantidadeProdutosNaoConferidos = 1, "", "s")
            If MessageBox.Show(String.Format("{0} - Produto{1} não Conferido{2}{3}Confirma Conferência do{4} Produto{5} Agora?", quantidadeProdutosNaoConferidos,
                                              mensagemProdutoPluralSingular, mensagemProdutoPluralSingular, vbNewLine,
                                              mensagemProdutoPluralSingular, mensagemProdutoPluralSingular),
                                             "Confirmação", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ConferirProdutos()
                Return False
            Else
                Return False
            End If
        End If

        Return True
    End Function

End Class
