' Handles the field events of the order-item form. Text boxes pass focus entry and exit to the
' shared ComFocus/SemFocus helpers and filter typed keys through NumerosD or Numeros. Their
' Validating handlers call Formata_Campos unless the text still equals txt_DescCampo. Lot
' validation reads SEL_LOTES through a client-side ADODB recordset and checks the lot with
' _loteServico. It also rewrites the lot summary in txt_OBS, removing the summary built from
' txt_DescCampo before appending the new one. Grid clicks load last-sale data, and a double-click
' loads an item for editing while keeping the grid's scroll position and selected row.
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the product's sales package size and flags txt_NrQuantidade when Funcoes rejects the
    ''' quantity for that size. A size of zero or less means the check is skipped. There is no
    ''' handler here, so non-numeric quantity text makes CDbl throw to the caller.
    ''' </summary>
    Private Sub ValidaQuantidadeEmbalagem()
        If IsNumeric(txt_Produto.Text) Then
            Dim _repositorio = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia
            ' The product code is written straight into the SQL text, and the IsNumeric guard
            ' above keeps that text numeric.
            Dim _quantidadeEmbalagemVenda = _repositorio.BuscarPorQuery(Of Decimal)($"SELECT NR_EMBALAGEM_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text}")
            If _quantidadeEmbalagemVenda > 0 Then
                If Not Funcoes.QuantidadeEhMultiploDaEmbalagem(_quantidadeEmbalagemVenda, CDbl(txt_NrQuantidade.Text)) Then
                    ' Runs before the error icon is set, so the suggestion helper sees the same
                    ' package size and quantity that failed the check.
                    Funcoes.SugerirQuantidadeMultiplas(_quantidadeEmbalagemVenda, CDbl(txt_NrQuantidade.Text))
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If
    End Sub

    Private Sub txt_VlTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The typed character becomes whatever code NumerosD returns for it, given the focused
        ' control's current text. The same pattern is used by the other numeric boxes below.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Formatting is skipped when the text equals txt_DescCampo. An exception only reaches
            ' Trata_Erros and never sets Cancel, so focus can still move on.
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Peso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ComFocus(Me, txt_Peso_Bruto, "Peso Bruto.", 0)
    End Sub

    Private Sub txt_Peso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Peso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SemFocus(Me, txt_Peso_Bruto, 1)
    End Sub

    Private Sub txt_Peso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Peso_Bruto.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Peso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Liquido.GotFocus
        ComFocus(Me, txt_Peso_Liquido, "Peso Líquido.", 0)
    End Sub

    Private Sub txt_Peso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Peso_Liquido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Peso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Peso_Liquido.LostFocus
        SemFocus(Me, txt_Peso_Liquido, 1)
    End Sub

    Private Sub txt_Peso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Peso_Liquido.Validating
        Try
            If txt_Peso_Liquido.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Detalhamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.Click
        Try
            ' Exits on an empty grid, because CurrentRow would be Nothing and reading its cells
            ' would throw.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Loads the last-sale grid for the material in the clicked row.
            Carrega_Grid_Ultima_Venda(dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' Saves the scroll position before Localizar and Carrega_Valores_Item run, so the
            ' grid's view can be restored afterwards.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Both the searched code and the item code come from CD_ITEM, and the current quantity
            ' is kept in NrQuantidadeAtual.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Codigo_Item_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            NrQuantidadeAtual = dgv_Detalhamento.CurrentRow.Cells("Nr_Quantidade").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            ' AcaoLocalizar stays True only while Localizar and the item load run. The Finally
            ' block resets it even when an exception occurs.
            AcaoLocalizar = True
            Localizar()
            Carrega_Valores_Item(Codigo_Item_Pesquisado)

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

            ' Reselects the row by its saved index. If the grid has fewer rows by now, the index
            ' throws and the error goes to the Catch block.
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            AcaoLocalizar = False
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        ' The reason is required only when the text differs from txt_DescCampo. Blank text gets
        ' the error icon and other text clears it, and Cancel is never set, so focus may leave
        ' either way.
        If txt_Motivo_VlUnitario.Text <> txt_DescCampo Then
            If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If

    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Pressing the search key Cd_Campo_Pesq opens the lot search as if the button were
            ' clicked.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Uses Numeros without the current text, unlike the decimal fields that use NumerosD.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' Checks a numeric lot code. A lot that is not found, or one that _loteServico rejects, sets
    ''' Cancel and keeps focus in txt_Lote. A found lot updates lbl_Lote and the lot summary in
    ''' txt_OBS.
    ''' </summary>
    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim TbLotes As ADODB.Recordset = Nothing
        Try
            If IsNumeric(txt_Lote.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                ' DoEvents lets the status bar message paint before the query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()

                TbLotes = New ADODB.Recordset
                With TbLotes
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a usable RecordCount, which the not-found check
                    ' below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim strSql As String = ("SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO" +
                                            " FROM DBO.SEL_LOTES" +
                                            " WHERE CD_LOTE = " & txt_Lote.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLotes, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Removes the summary of the lot named by txt_DescCampo before the new one
                        ' is appended, so switching lots does not leave both in the notes.
                        If Not String.IsNullOrWhiteSpace(txt_DescCampo) Then
                            PesquisaLoteAnterior(txt_DescCampo)
                        End If
                        ' The label and the notes both use DBNull-safe values.
                        lbl_Lote.Text = If(IsDBNull(TbLotes.Fields("DS_LOTE").Value), "", TbLotes.Fields("DS_LOTE").Value)
                        ' Each column is read the same DBNull-safe way, so a null column becomes
                        ' an empty string and its label is dropped by MontarDescricaoLote.
                        Dim descricaoLote As String = If(IsDBNull(TbLotes.Fields("DS_LOTE").Value), "", TbLotes.Fields("DS_LOTE").Value)
                        Dim codigoSafra As String = If(IsDBNull(TbLotes.Fields("CD_SAFRA").Value), "", TbLotes.Fields("CD_SAFRA").Value)
                        Dim descricaoSafra As String = If(IsDBNull(TbLotes.Fields("DS_SAFRA").Value), "", TbLotes.Fields("DS_SAFRA").Value)
                        Dim descricaoEspecie As String = If(IsDBNull(TbLotes.Fields("DS_ESPECIE").Value), "", TbLotes.Fields("DS_ESPECIE").Value)
                        Dim descricaoPeneira As String = If(IsDBNull(TbLotes.Fields("DS_PENEIRA").Value), "", TbLotes.Fields("DS_PENEIRA").Value)
                        Dim descricaoCertificado As String = If(IsDBNull(TbLotes.Fields("DS_CERTIFICADO").Value), "", TbLotes.Fields("DS_CERTIFICADO").Value)

                        PreencherObservacaoLote(descricaoLote, codigoSafra, descricaoSafra, descricaoEspecie, descricaoPeneira, descricaoCertificado)

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                        Dim Mensagem As String = String.Empty
                        ' Checks the lot against the order code on frm_Pedidos, the product and
                        ' txt_CME. Whatever text is in Mensagem after the call becomes the error
                        ' shown on the lot box.
                        If Not _loteServico.VerificarLote(frm_Pedidos.txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, Mensagem, txt_CME.Text, False) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, Mensagem, ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        End If
                    End If

                    .Close()
                End With
                ' On the normal path TbLotes is already Nothing when the Finally block runs.
                ' Fechar_Recordset closes it only when an exception left it open.
                TbLotes = Nothing
            Else
                ' Non-numeric or empty text clears the label and the error without a query. The
                ' lot text already in txt_OBS is left as it is.
                lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(TbLotes)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the given lot's columns through the repository as a late-bound row. It rebuilds the
    ''' same labelled segments and removes them from txt_OBS, and it returns no value. The caller
    ''' passes txt_DescCampo, which is converted to Integer on the call.
    ''' </summary>
    Public Function PesquisaLoteAnterior(codigoLote As Integer)
        Dim _repositorio = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia
        Dim descricaoLote = _repositorio.BuscarPorQuery($"SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO FROM SEL_LOTES WHERE CD_LOTE = {codigoLote}")
        ' When no row comes back, the result is Nothing or DBNull and the notes are left
        ' unchanged.
        If Not IsDBNull(descricaoLote) AndAlso Not IsNothing(descricaoLote) Then
            Dim descricaoLoteString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.DS_LOTE), $"{descricaoLote.DS_LOTE}", String.Empty)
            Dim codigoSafraString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.CD_SAFRA), $"{descricaoLote.CD_SAFRA}", String.Empty)
            Dim descricaoSafraString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.DS_SAFRA), $"{descricaoLote.DS_SAFRA}", String.Empty)
            Dim descricaoEspecieString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.DS_ESPECIE), $"{descricaoLote.DS_ESPECIE}", String.Empty)
            Dim descricaoPeneiraString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.DS_PENEIRA), $"{descricaoLote.DS_PENEIRA}", String.Empty)
            Dim descricaoCertificadoString As String = If(Not String.IsNullOrWhiteSpace(descricaoLote.DS_CERTIFICADO), $"{descricaoLote.DS_CERTIFICADO}", String.Empty)
            LimparObservacaoLote(MontarDescricaoLote(descricaoLoteString, codigoSafraString, descricaoSafraString, descricaoEspecieString, descricaoPeneiraString, descricaoCertificadoString))
        End If
    End Function

    ''' <summary>
    ''' Builds the labelled segments in a fixed order and drops the blank ones. For example, lot
    ''' "A1", blank safra fields, species "X" and blank rest give ["Lote: A1", "Espécie: X"]. The
    ''' same inputs always give the same strings, which lets LimparObservacaoLote find and remove
    ''' them later.
    ''' </summary>
    Private Function MontarDescricaoLote(descricaoLote As String,
                                         codigoSafra As String,
                                         descricaoSafra As String,
                                         descricaoEspecie As String,
                                         descricaoPeneira As String,
                                         descricaoCertificado As String) As List(Of String)
        Dim stringLote = New List(Of String) From {
            If(Not String.IsNullOrWhiteSpace(descricaoLote), $"Lote: {descricaoLote}", ""),
            If(Not String.IsNullOrWhiteSpace(codigoSafra), $"Código Safra: {codigoSafra}", ""),
            If(Not String.IsNullOrWhiteSpace(descricaoSafra), $"Safra: {descricaoSafra}", ""),
            If(Not String.IsNullOrWhiteSpace(descricaoEspecie), $"Espécie: {descricaoEspecie}", ""),
            If(Not String.IsNullOrWhiteSpace(descricaoPeneira), $"Peneira: {descricaoPeneira}", ""),
            If(Not String.IsNullOrWhiteSpace(descricaoCertificado), $"Certificado: {descricaoCertificado}", "")
        }
        ' Removes the empty placeholders left by blank inputs, so the list may be empty.
        Return stringLote.Where(Function(x) Not String.IsNullOrWhiteSpace(x)).ToList()
    End Function

    Public Sub PreencherObservacaoLote(descricaoLote As String,
                                       codigoSafra As String,
                                       descricaoSafra As String,
                                       descricaoEspecie As String,
                                       descricaoPeneira As String,
                                       descricaoCertificado As String)
        ' Removes any copy of these segments already in the notes before appending, so validating
        ' the same lot twice does not duplicate them.
        Dim stringLote = MontarDescricaoLote(descricaoLote, codigoSafra, descricaoSafra, descricaoEspecie, descricaoPeneira, descricaoCertificado)
        LimparObservacaoLote(stringLote)
        ' A space is added only when the notes are not blank. For example, "Urgente" plus ["Lote:
        ' 7", "Safra: 23"] gives "Urgente Lote: 7 Safra: 23".
        txt_OBS.Text += $"{If(String.IsNullOrWhiteSpace(txt_OBS.Text), "", " ")}{String.Join(" ", stringLote)}"
    End Sub

    Private Sub LimparObservacaoLote(listDescricao As List(Of String))
        For Each descLote In listDescricao
            ' Replace removes every occurrence of each segment, including one found inside longer
            ' text. For example, "Urgente Lote: 7 Safra: 23" becomes "Urgente  " after both
            ' removals.
            txt_OBS.Text = txt_OBS.Text.Replace(descLote, "")
        Next
        ' Trim removes only leading and trailing spaces, so "Urgente  " becomes "Urgente", but
        ' gaps left between other words stay.
        txt_OBS.Text = txt_OBS.Text.Trim()
    End Sub

    Private Sub btn_Lote_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' The lot search needs a numeric product in txt_Produto, so nothing happens without
            ' one.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Both caller globals are set to this form's name before the search form opens.
            frm_Chamou = Me.Name
            frm_Nome = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            ' Validates whatever lot is in txt_Lote after the search returns. The fresh
            ' CancelEventArgs is discarded, so a rejected lot does not keep focus here.
            txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus
        ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus
        SemFocus(Me, txt_PrComissao, 1)
    End Sub

    Private Sub txt_PrComissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            ' Same rule as the other numeric fields: Formata_Campos is skipped while the text
            ' equals txt_DescCampo.
            If txt_PrComissao.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' AndAlso reads the automatic discount label only when X_Calcula_Desconto is set, and that
        ' label must hold numeric text or CDbl throws. Handled blocks the key, but the lines below
        ' still run.
        If X_Calcula_Desconto AndAlso CDbl(lbl_VlDesconto_Automatico.Text) > 0 Then e.Handled = True

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

        ' Set on every key press in this box, including keys blocked above.
        X_Editou = True
    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

End Class
