' Turns the rows a user picks on the minimum-stock screen into purchase quotations or purchase
' orders, and also handles the date-range and branch filter fields. Each button handler asks
' verificarPreenchimentoGrid which grid to read, builds a list of EstoqueMinimoItem from that
' grid, and passes it to the matching generator. The generators save one header and one item per
' list entry, each inside its own transaction. They record the last saved code in
' Codigo_Pesquisado and then open the quotation or order form. Expected errors are shown to the
' user, unexpected ones go through Trata_Erros after any open transaction is cancelled.
Imports System.Reflection
Imports System.Windows.Forms.ErrorIconAlignment
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then creates one quotation per list entry. The header is saved before
    ''' its single item because the item needs the header's CD_COTACAO. Entries saved before a
    ''' validation failure stay committed, and the remaining entries are skipped.
    ''' </summary>
    Private Function gerarCotacao(ByVal listaDadosCotacao As List(Of EstoqueMinimoItem))

        If MsgBox("Confirma Gerar Cotação dos Itens Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Function
        End If
        ' Reset first, so a code left over from an earlier run cannot open the quotation form when
        ' nothing new was saved.
        Codigo_Pesquisado = 0

        For Each dadosCotacao As EstoqueMinimoItem In listaDadosCotacao

            ' Each entry has its own transaction, which is committed only after both the header
            ' and its item are saved.
            Transacao_Iniciar(Me)

            Dim Cotacao As New Cotacao
            Cotacao.CD_FILIAL = Codigo_Filial
            Cotacao.CD_EMPRESA = Codigo_Empresa
            Cotacao.CD_FORNECEDOR = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dadosCotacao.CodigoFornecedor))
            Cotacao.DT_EMISSAO = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(Dt_Servidor_Login))
            Cotacao.DS_COMPRADOR = frm_Principal.st_Usuario.Text
            Cotacao.DS_OBS = "Lancamento Gerado Via Estoque Mínimo."
            Cotacao.DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
            Cotacao.Gravar()
            ' A validation failure is rolled back and shown, and processing stops. Any other
            ' failure is rethrown, and the click handler's catch cancels the still-open
            ' transaction.
            If Not Cotacao.FALHA_VALIDACAO Is Nothing Then
                Transacao_Cancelar(Me)
                MsgBox(Cotacao.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            ElseIf Not Cotacao.FALHA Is Nothing Then
                Throw New Excessao("", Cotacao.FALHA)
            End If

            Dim Cotacao_Itens As New Cotacao_Itens
            ' Every generated quotation holds exactly one item, so the item number is always 1.
            Cotacao_Itens.CD_ITEM = 1
            Cotacao_Itens.CD_COTACAO = Cotacao.CD_COTACAO
            Cotacao_Itens.CD_MATERIAL = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dadosCotacao.CodigoMaterial))
            Cotacao_Itens.DS_MATERIAL = dadosCotacao.DescricaoMaterial
            Cotacao_Itens.DS_UNIDADE = dadosCotacao.DescricaoUnidade
            ' The unit value comes from the grid's sale value (VL_VENDA). The quantity is the
            ' minimum stock level itself, not a shortfall from current stock.
            Cotacao_Itens.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dadosCotacao.ValorVenda))
            Cotacao_Itens.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dadosCotacao.QuantidadeEstoqueMinima))
            Cotacao_Itens.Gravar()
            If Not Cotacao_Itens.FALHA_VALIDACAO Is Nothing Then
                Transacao_Cancelar(Me)
                MsgBox(Cotacao_Itens.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            ElseIf Not Cotacao_Itens.FALHA Is Nothing Then
                Throw New Excessao("", Cotacao_Itens.FALHA)
            End If

            Transacao_Finalizar(Me)
            ' Keeps the newest positive code. For example, entries saved as 15 and then 16 leave
            ' 16. A non-positive code keeps the previous value.
            Codigo_Pesquisado = If(Cotacao.CD_COTACAO > 0, Cotacao.CD_COTACAO, Codigo_Pesquisado)

        Next

        ' Only the last created document is opened, even when several were generated. With an
        ' empty list the loop does nothing, and nothing is opened.
        If Codigo_Pesquisado > 0 Then
            frm_Nome = "CHAMOU_CADASTRO"
            ' Any instance that is still open is disposed before CentraMDIFilho shows the form.
            ' frm_Nome is set just before this.
            If Not frm_Compras_Cotacao.IsDisposed Then frm_Compras_Cotacao.Dispose()
            CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
        End If
    End Function

    ''' <summary>
    ''' Collects every row whose X_SELECIONAR cell is ticked, in grid order. Returns an empty list
    ''' when nothing is ticked.
    ''' </summary>
    Private Function obterObjetosDeValorDgvPesquisa() As List(Of EstoqueMinimoItem)
        Dim lista = New List(Of EstoqueMinimoItem)

        ' A checkbox clicked just before the button may still be in edit mode. Committing it makes
        ' the cell's Value reflect that last click.
        If dgv_Pesquisa.IsCurrentCellDirty Then
            Call dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

        For Each itemSelecionado As DataGridViewRow In dgv_Pesquisa.Rows

            ' The Object value is converted to Boolean, so an empty cell (Nothing) counts as not
            ' selected.
            If itemSelecionado.Cells("X_SELECIONAR").Value Then

                Dim dadosCotacao = New EstoqueMinimoItem
                dadosCotacao.CodigoFornecedor = itemSelecionado.Cells("CD_FORNECEDOR").Value
                dadosCotacao.CodigoMaterial = itemSelecionado.Cells("CD_MATERIAL").Value
                dadosCotacao.DescricaoMaterial = itemSelecionado.Cells("DS_MATERIAL").Value
                dadosCotacao.DescricaoUnidade = itemSelecionado.Cells("DS_UNIDADE").Value
                dadosCotacao.QuantidadeEstoqueMinima = itemSelecionado.Cells("NR_ESTOQUE_MINIMO").Value
                dadosCotacao.ValorVenda = itemSelecionado.Cells("VL_VENDA").Value
                lista.Add(dadosCotacao)

            End If

        Next

        Return lista

    End Function

    ''' <summary>
    ''' Reads only the current row of the per-branch grid and always returns a one-element list.
    ''' With no current row the property access throws, and the caller's catch reports it.
    ''' </summary>
    Private Function obterObjetosValorDgvPesquisaFilial() As List(Of EstoqueMinimoItem)
        Dim dadosCotacao = New EstoqueMinimoItem
        dadosCotacao.CodigoFornecedor = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("CD_FORNECEDOR_POR_FILIAL").Value
        dadosCotacao.CodigoMaterial = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("CD_MATERIAL_POR_FILIAL").Value
        dadosCotacao.DescricaoMaterial = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("DS_MATERIAL_POR_FILIAL").Value
        dadosCotacao.DescricaoUnidade = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("DS_UNIDADE_POR_FILIAL").Value
        dadosCotacao.QuantidadeEstoqueMinima = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("NR_ESTOQUE_MINIMO_POR_FILIAL").Value
        dadosCotacao.ValorVenda = dgv_Pesquisa_Minimo_Filial.CurrentRow.Cells("VL_VENDA_POR_FILIAL").Value
        Return New List(Of EstoqueMinimoItem) From {dadosCotacao}

    End Function

    Private Sub btn_Gerar_Cotacao_Produto_Selecionado_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Cotacao_Produto_Selecionado.Click

        Try

            ' Any name other than the two grid names below leads to no action.
            Dim nomeGrid = verificarPreenchimentoGrid()

            If nomeGrid = "dgv_Pesquisa" Then

                gerarCotacao(obterObjetosDeValorDgvPesquisa())

            ElseIf nomeGrid = "dgv_Pesquisa_Minimo_Filial" Then

                gerarCotacao(obterObjetosValorDgvPesquisaFilial())

            End If

        Catch ex As Exception

            ' The rollback has its own Try, so an error it raises is swallowed and the original
            ' exception is the one reported.
            Try

                Transacao_Cancelar(Me)

            Catch

            End Try

            ' The reported text joins the exception message with the handler's method name, taken
            ' through reflection.
            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as gerarCotacao, but saves purchase orders. The supplier goes into
    ''' CD_ENTIDADE, and the current user is recorded as both buyer and requester.
    ''' </summary>
    Private Function gerarOrdemCompra(ByVal listaDadosCotacao As List(Of EstoqueMinimoItem))

        If MsgBox("Confirma Gerar Ordem de Compra dos Itens Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Function
        End If
        Codigo_Pesquisado = 0

        For Each dadosCotacao As EstoqueMinimoItem In listaDadosCotacao

            Transacao_Iniciar(Me)

            Dim Ordem_Compra As New Ordem_Compra
            Ordem_Compra.CD_FILIAL = Codigo_Filial
            Ordem_Compra.CD_EMPRESA = Codigo_Empresa
            Ordem_Compra.CD_ENTIDADE = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dadosCotacao.CodigoFornecedor))
            Ordem_Compra.DT_EMISSAO = New Validar_Valores().Date_Validate(New Opcoes_Validar_Valores(Dt_Servidor_Login))
            Ordem_Compra.DS_COMPRADOR = frm_Principal.st_Usuario.Text
            Ordem_Compra.DS_SOLICITANTE = frm_Principal.st_Usuario.Text
            Ordem_Compra.DS_OBS = "Lancamento Gerado Via Estoque Mínimo."
            Ordem_Compra.DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
            Ordem_Compra.Gravar()
            If Not Ordem_Compra.FALHA_VALIDACAO Is Nothing Then
                Transacao_Cancelar(Me)
                MsgBox(Ordem_Compra.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            ElseIf Not Ordem_Compra.FALHA Is Nothing Then
                Throw New Excessao("", Ordem_Compra.FALHA)
            End If

            Dim Ordem_Compra_Itens As New Ordem_Compra_Itens
            Ordem_Compra_Itens.CD_ITEM = 1
            ' The header must be saved first, so that CD_ORDEM_COMPRA exists before the item
            ' references it.
            Ordem_Compra_Itens.CD_ORDEM_COMPRA = Ordem_Compra.CD_ORDEM_COMPRA
            Ordem_Compra_Itens.CD_MATERIAL = New Validar_Valores().Integer_Validate(New Opcoes_Validar_Valores(dadosCotacao.CodigoMaterial))
            Ordem_Compra_Itens.DS_MATERIAL = dadosCotacao.DescricaoMaterial
            Ordem_Compra_Itens.DS_UNIDADE = dadosCotacao.DescricaoUnidade
            Ordem_Compra_Itens.VL_UNITARIO = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dadosCotacao.ValorVenda))
            Ordem_Compra_Itens.NR_QUANTIDADE = New Validar_Valores().Decimal_Validate(New Opcoes_Validar_Valores(dadosCotacao.QuantidadeEstoqueMinima))
            Ordem_Compra_Itens.Gravar()
            If Not Ordem_Compra_Itens.FALHA_VALIDACAO Is Nothing Then
                Transacao_Cancelar(Me)
                MsgBox(Ordem_Compra_Itens.FALHA_VALIDACAO.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            ElseIf Not Ordem_Compra_Itens.FALHA Is Nothing Then
                Throw New Excessao("", Ordem_Compra_Itens.FALHA)
            End If

            Transacao_Finalizar(Me)
            ' Keeps the newest positive order code, so only the last saved order is opened
            ' afterwards.
            Codigo_Pesquisado = If(Ordem_Compra.CD_ORDEM_COMPRA > 0, Ordem_Compra.CD_ORDEM_COMPRA, Codigo_Pesquisado)

        Next

        If Codigo_Pesquisado > 0 Then
            frm_Nome = "CHAMOU_CADASTRO"
            If Not frm_Compras_Ordem_Compra.IsDisposed Then frm_Compras_Ordem_Compra.Dispose()
            CentraMDIFilho(frm_Principal, frm_Compras_Ordem_Compra, 0)
        End If

    End Function

    ''' <summary>
    ''' Mirrors the quotation button. Only the generator called differs.
    ''' </summary>
    Private Sub btn_Gerar_Ordem_Compra_Produto_Selecionado_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Compra_Produto_Selecionado.Click

        Try

            Dim nomeGrid = verificarPreenchimentoGrid()

            If nomeGrid = "dgv_Pesquisa" Then

                gerarOrdemCompra(obterObjetosDeValorDgvPesquisa())

            ElseIf nomeGrid = "dgv_Pesquisa_Minimo_Filial" Then

                gerarOrdemCompra(obterObjetosValorDgvPesquisaFilial())

            End If

        Catch ex As Exception

            Try

                Transacao_Cancelar(Me)

            Catch

            End Try

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.GotFocus

        ComFocus(Me, txt_DtInicio, "Data Inicial.", 0) ' Troca a cor dos Textbox c/foco

    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.LostFocus

        SemFocus(Me, txt_DtInicio, 1) ' Troca a cor dos Textbox s/foco

    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicio.KeyPress

        ' The typed character is passed through Numeros as its character code, and whatever code
        ' comes back replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A valid start date is copied into the end date. An empty start date clears the end date.
    ''' </summary>
    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating

        Try
            If Trim(txt_DtInicio.Text) <> "" Then

                If Not Format_Data(txt_DtInicio, txt_DtInicio.Text) Then
                    ' Cancelling keeps focus in the field until Format_Data accepts the text.
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFim.Text = txt_DtInicio.Text
                End If

            Else
                txt_DtFim.Text = ""
            End If

            ' Both error markers are cleared, since the end date has just been reset to match the
            ' start.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", MiddleLeft)

        Catch ex As Exception

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtFim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFim.GotFocus

        ComFocus(Me, txt_DtFim, "Data Final.", 0)  ' Troca a cor dos Textbox c/foco

    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFim.LostFocus

        SemFocus(Me, txt_DtFim, 1) ' Troca a cor dos Textbox s/foco

    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFim.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) ' Aceita "Somente Números"

    End Sub

    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating

        Try
            If Trim(txt_DtFim.Text) <> "" Then

                If Not Format_Data(txt_DtFim, txt_DtFim.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Both dates are compared only when the start is a date. For example, a start
                    ' of 10/05 and an end of 01/05 flags the end field. Focus still leaves,
                    ' because e.Cancel is not set.
                    If IsDate(txt_DtInicio.Text) AndAlso CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data Final deve ser Maior que a Data Inicial.", MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", MiddleLeft)
                    End If
                End If
            Else
                ' An empty end date takes the start date's text.
                If Not IsDate(txt_DtFim.Text) Then txt_DtFim.Text = txt_DtInicio.Text
            End If
        Catch ex As Exception

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus

        ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus

        SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress

        ' Uses NumerosP instead of the Numeros filter used by the date fields.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same branch search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' When the text equals txt_DescCampo, the lookup is skipped.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            CarregarDescricaoFilial()

        Catch ex As Exception

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Fills lbl_Filial with the description of the typed branch code within the current company,
    ''' and sets or clears the error marker.
    ''' </summary>
    Private Sub CarregarDescricaoFilial()

        ' Non-numeric text, including an empty field, clears both the label and the error instead
        ' of querying.
        If Not IsNumeric(txt_Filial.Text) Then
            lbl_Filial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", MiddleLeft)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
        ' Processes pending messages so the status text is painted before the query runs.
        System.Windows.Forms.Application.DoEvents()

        ' The code is compared as a Double and limited to Codigo_Empresa. FirstOrDefault returns
        ' Nothing when no branch matches.
        Dim fil = _contexto.BuscarTodosRegistros(Of Filial)(Function(x) x.Codigo = CDbl(txt_Filial.Text) AndAlso x.CodigoEmpresa = Codigo_Empresa).FirstOrDefault
        frm_Principal.st_Status.Text = "Pronto."

        If fil Is Nothing Then
            ' The label is cleared here, so no earlier description remains beside the invalid code.
            lbl_Filial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", MiddleLeft)
            Exit Sub
        End If

        lbl_Filial.Text = fil.DescricaoFilial
        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", MiddleLeft)

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try
            ' The form name is stored in frm_Nome before the branch search form is opened through
            ' Centra_Pesquisa.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message + ControlChars.NewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
