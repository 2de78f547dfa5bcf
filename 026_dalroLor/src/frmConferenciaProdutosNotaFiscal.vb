' Lets a user check the items of an invoice against what is counted, one product scan at a time.
' Once the form is shown with a searched code, the invoice items are loaded into _listaProdutos
' and drawn in dgvProdutos, each row coloured by how much of it is still unchecked. Each Enter in
' the product box spreads a quantity over the matching rows and saves every changed item at once
' through NotaVendaServico. Whatever does not fit an invoice row goes to
' _listaProdutosInserirNovos and the second grid, where it can be removed or sent to
' frm_Notas_Faturamento_Simplificado. The services are built in Load, so every later handler
' relies on Load having run first.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Public Class frmConferenciaProdutosNotaFiscal
    ''' <summary>
    ''' Created in Load; any handler that runs before Load would find these services unset.
    ''' </summary>
    Private _faturamentoServicoBusca As FaturamentoServicoBusca
    Private _buscaMaterialServico As BuscaMaterialServico
    Private _buscaFilialServico As BuscaFilialServico
    Private _notaVendaServico As NotaVendaServico
    ''' <summary>
    ''' Item count cached by BuscarProdutos; the navigator bounds use this value rather than the
    ''' grid row count.
    ''' </summary>
    Private _quantidadeProdutos As Integer = 0
    ''' <summary>
    ''' Material found by LocalizarProduto for the current text; it is reset to 0 on every change,
    ''' so Enter with no match passes 0.
    ''' </summary>
    Private _codigoProduto As Integer
    ''' <summary>
    ''' One entry per invoice item, in the same order as the dgvProdutos rows, so a row index also
    ''' indexes this list.
    ''' </summary>
    Private _listaProdutos As List(Of DadosNotaFiscalItensConferir) = New List(Of DadosNotaFiscalItensConferir)()
    ''' <summary>
    ''' Counted products not covered by the invoice, one entry per material (repeated scans are
    ''' summed); kept until the form closes.
    ''' </summary>
    Private _listaProdutosInserirNovos As List(Of DadosNotaFiscalItensConferir) = New List(Of DadosNotaFiscalItensConferir)

    ''' <summary>
    ''' Each search service gets a context from the Ninject kernel, while the sale-note service is
    ''' built on the repository instance.
    ''' </summary>
    Private Sub frmConferenciaProdutosNotaFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _faturamentoServicoBusca =
            New FaturamentoServicoBusca(IoC.Kernel.Get(Of BancoContexto)())

        _buscaMaterialServico =
            New BuscaMaterialServico(IoC.Kernel.Get(Of BancoContexto)())

        _buscaFilialServico =
            New BuscaFilialServico(IoC.Kernel.Get(Of BancoContexto)())

        _notaVendaServico =
            New NotaVendaServico(RepositorioBaseEmpresarial.ObterInstancia)
    End Sub

    ''' <summary>
    ''' Number formats are set before the grids are filled so the cells show the branch's precision;
    ''' with no searched code, the grids stay empty and the navigator stays disabled.
    ''' </summary>
    Private Sub frmConferenciaProdutosNotaFiscal_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        CarregarConfiguracoesNumeroCasasDecimais()
        CarregarImagens()

        Procedures.Dicas_BarraMenu(Me, Me.Nav_bar)
        Procedures.Carrega_Configuracoes_Formulario(Me)

        If Variaveis.CodigoPesquisado > 0 Then
            HabilitarCampos()
            BuscarProdutos()
            PopularGrid()
            PopularGridNovos()
        End If
    End Sub

    ''' <summary>
    ''' Setting the position text raises TextChanged, which does nothing yet because the grid still
    ''' has no rows.
    ''' </summary>
    Private Sub HabilitarCampos()
        BindingNavigatorMoveFirstItem.Enabled = True
        BindingNavigatorMovePreviousItem.Enabled = True
        BindingNavigatorMoveNextItem.Enabled = True
        BindingNavigatorMoveLastItem.Enabled = True
        BindingNavigatorPositionItem.Enabled = True
        BindingNavigatorPositionItem.Text = 1
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the items of the searched note and updates the counter, e.g. 5 items
    ''' show "de 5".
    ''' </summary>
    Private Sub BuscarProdutos()
        _listaProdutos.Clear()
        _faturamentoServicoBusca.ObterNotasSaidaItens(CInt(Variaveis.CodigoPesquisado)).
            ForEach(
                Sub(x)
                    AdicionarProdutoLista(x)
                End Sub)
        _quantidadeProdutos = _listaProdutos.Count
        BindingNavigatorPositionItem.Text = 1
        BindingNavigatorCountItem.Text = String.Format("de {0}", _quantidadeProdutos)
    End Sub

    ''' <summary>
    ''' If the branch is not found, the null-conditional comparison yields Nothing, which counts as
    ''' False, so the default formats stay; 3 decimals gives format "n3" on all four quantity
    ''' columns.
    ''' </summary>
    Private Sub CarregarConfiguracoesNumeroCasasDecimais()
        Dim filial As Filial = _buscaFilialServico.BuscarFilial(Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

        If filial?.CasasDecimaisQuantidade > 0 Then
            colQuantidade.DefaultCellStyle.Format = String.
                Format("n{0}", filial?.CasasDecimaisQuantidade.ToString())
            colQuantidadeConferida.DefaultCellStyle.Format = String.
                Format("n{0}", filial?.CasasDecimaisQuantidade.ToString())
            colQuantidadeDiferenca.DefaultCellStyle.Format = String.
                Format("n{0}", filial?.CasasDecimaisQuantidade.ToString())
            colInserirQuantidade.DefaultCellStyle.Format = String.
                Format("n{0}", filial?.CasasDecimaisQuantidade.ToString())
        End If
    End Sub

    ''' <summary>
    ''' The images are indexes into the main form's image list; a failure is reported through
    ''' Trata_Erros and does not stop the form.
    ''' </summary>
    Private Sub CarregarImagens()
        Try
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btnExecutar.Image = frm_Principal.img_Menus.Images(20)
            btnInformarQuantidade.Image = frm_Principal.img_Menus.Images(119)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rows are added in list order, and each new row is coloured right away from its difference
    ''' cell.
    ''' </summary>
    Private Sub PopularGrid()
        dgvProdutos.Rows.Clear()
        _listaProdutos.
                ForEach(
                Sub(x)
                    ColorirLinhaGrid(AdicionarLinhaGrid(x, dgvProdutos, "col"))
                End Sub)
    End Sub

    ''' <summary>
    ''' Uses the "colInserir" column prefix and leaves the rows uncoloured.
    ''' </summary>
    Private Sub PopularGridNovos()
        dgvProdutosAdicionar.Rows.Clear()

        _listaProdutosInserirNovos.
            ForEach(
                Sub(x)
                    AdicionarLinhaGrid(x, dgvProdutosAdicionar, "colInserir")
                End Sub)
    End Sub

    ''' <summary>
    ''' Looks up the material once per item for its barcode, which is empty when the material or its
    ''' barcode is missing; the difference is computed from the values already set in the
    ''' initializer, e.g. 10 minus 4 checked gives 6.
    ''' </summary>
    Private Sub AdicionarProdutoLista(notaFiscalItens As NotaFiscalItens)
        With _listaProdutos
            .Add(New DadosNotaFiscalItensConferir With
                {
                    .Codigo = notaFiscalItens.Codigo,
                    .CodigoItem = notaFiscalItens.CodigoItem,
                    .CodigoMaterial = notaFiscalItens.CodigoMaterial,
                    .CodigoBarras = If(_buscaMaterialServico.BuscarMaterial(notaFiscalItens.CodigoMaterial)?.
                        CodigoCodigoBarra, String.Empty),
                    .Material = notaFiscalItens.Material,
                    .Quantidade = notaFiscalItens.Quantidade,
                    .QuantidadeConferida = notaFiscalItens.QuantidadeConferida,
                    .QuantidadeDiferenca = .Quantidade - .QuantidadeConferida
                }
            )
        End With
    End Sub

    ''' <summary>
    ''' An unknown material is ignored without any message. A material already in the list only gets
    ''' its quantity increased, so each material appears once.
    ''' </summary>
    Private Sub AdicionarProdutoListaInserirNovos(codigoMaterial As Integer, quantidade As Decimal)
        Dim material As Material = _buscaMaterialServico.BuscarMaterial(codigoMaterial)

        If material IsNot Nothing Then
            Dim produto As DadosNotaFiscalItensConferir = _listaProdutosInserirNovos.
                Find(Function(x) x.CodigoMaterial = codigoMaterial)

            If produto IsNot Nothing Then
                produto.Quantidade += quantidade
            Else
                With _listaProdutosInserirNovos
                    ' CodigoItem continues the 1-based sequence, and the "Incluir" and "Excluir"
                    ' texts fill the grid's button columns.
                    .Add(New DadosNotaFiscalItensConferir With
                         {
                             .CodigoItem = _listaProdutosInserirNovos.Count + 1,
                             .CodigoMaterial = material.Codigo,
                             .CodigoBarras = If(material.CodigoCodigoBarra, String.Empty),
                             .Material = material.Descricao,
                             .Quantidade = quantidade,
                             .NovoItem = "Incluir",
                             .ExcluirItem = "Excluir"
                             }
                    )
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each public property of the item by reflection into the column named prefix plus
    ''' property name, e.g. "col" + "QuantidadeDiferenca"; properties with no matching column are
    ''' skipped. Returns the new row index.
    ''' </summary>
    Private Function AdicionarLinhaGrid(item As Object, grid As DataGridView, prefixoColuna As String) As Integer
        Dim index As Integer = grid.Rows.Add

        Dim props As PropertyInfo() = item.GetType().GetProperties()

        For Each propriedade As PropertyInfo In props
            If grid.Columns($"{prefixoColuna}{propriedade.Name}") IsNot Nothing Then
                grid.Rows(index).Cells($"{prefixoColuna}{propriedade.Name}").Value =
                propriedade.GetValue(item)
            End If
        Next

        Return index
    End Function

    ''' <summary>
    ''' A difference of 0 means fully checked (green). A difference equal to the quantity means
    ''' nothing checked (MistyRose), e.g. quantity 10 and checked 0. Anything between, such as 4 of
    ''' 10, is yellow.
    ''' </summary>
    Private Sub ColorirLinhaGrid(linha As Integer)
        If CDec(dgvProdutos.Rows(linha).Cells("colQuantidadeDiferenca").Value) = 0 Then
            dgvProdutos.Rows(linha).DefaultCellStyle.BackColor =
                ColorTranslator.FromHtml("#D2FAD9")
        ElseIf CDec(dgvProdutos.Rows(linha).Cells("colQuantidadeDiferenca").Value) = CDec(dgvProdutos.Rows(linha).Cells("colQuantidade").Value) Then
            dgvProdutos.Rows(linha).DefaultCellStyle.BackColor = Color.MistyRose
        Else
            dgvProdutos.Rows(linha).DefaultCellStyle.BackColor = Color.LightYellow
        End If
    End Sub

    ''' <summary>
    ''' Moving past either end is filtered by AtualizarLinhaSelecionada.
    ''' </summary>
    Private Sub BindingNavigatorMoveNextItem_Click(sender As Object, e As EventArgs) _
            Handles BindingNavigatorMoveNextItem.Click

        AtualizarLinhaSelecionada(dgvProdutos.CurrentRow.Index + 1)
    End Sub

    Private Sub BindingNavigatorMovePreviousItem_Click(sender As Object, e As EventArgs) _
        Handles BindingNavigatorMovePreviousItem.Click

        AtualizarLinhaSelecionada(dgvProdutos.CurrentRow.Index - 1)
    End Sub

    ''' <summary>
    ''' With no products this gives -1, which the range check rejects.
    ''' </summary>
    Private Sub BindingNavigatorMoveLastItem_Click(sender As Object, e As EventArgs) _
        Handles BindingNavigatorMoveLastItem.Click

        AtualizarLinhaSelecionada(_quantidadeProdutos - 1)
    End Sub

    Private Sub BindingNavigatorMoveFirstItem_Click(sender As Object, e As EventArgs) _
        Handles BindingNavigatorMoveFirstItem.Click

        AtualizarLinhaSelecionada(0)
    End Sub

    ''' <summary>
    ''' Setting CurrentCell to the first cell moves the grid cursor and scrolls to the row. Any
    ''' exception from the row access is swallowed, leaving the selection as it was. Pass False to
    ''' leave the position text alone.
    ''' </summary>
    Private Sub AtualizarLinhaSelecionada(linha As Integer, Optional atualizarTexto As Boolean = True)
        If (linha >= 0) And (linha <= _quantidadeProdutos) Then
            Try
                dgvProdutos.Rows(linha).Selected = True
                dgvProdutos.CurrentCell = dgvProdutos.Rows(linha).Cells(0)

                If atualizarTexto Then
                    BindingNavigatorPositionItem.Text = dgvProdutos.CurrentRow.Index + 1
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Keeps the position box in step with clicks in the grid; events where the current row is not
    ''' selected are skipped.
    ''' </summary>
    Private Sub dgvProdutos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProdutos.SelectionChanged
        If dgvProdutos.CurrentRow IsNot Nothing AndAlso dgvProdutos.CurrentRow.Selected Then
            BindingNavigatorPositionItem.Text = dgvProdutos.CurrentRow.Index + 1
        End If
    End Sub

    ''' <summary>
    ''' Works on 1-based positions: with 5 products, 3 stays 3 and 7 falls back to 1.
    ''' </summary>
    Private Function VerificarIntervalo(ByVal numero As Integer) As Integer
        If (numero >= 1) And (numero <= _quantidadeProdutos) Then
            Return numero
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Replaces each typed character with the one Funcoes.Numeros returns for its code.
    ''' </summary>
    Private Sub BindingNavigatorPositionItem_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles BindingNavigatorPositionItem.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Non-numeric or empty text, or an empty grid, is ignored. Otherwise the text is clamped,
    ''' which can raise this event again, and the cursor moves to the row at position minus one.
    ''' </summary>
    Private Sub BindingNavigatorPositionItem_TextChanged(sender As Object, e As EventArgs) _
        Handles BindingNavigatorPositionItem.TextChanged

        If IsNumeric(BindingNavigatorPositionItem.Text) And (dgvProdutos.RowCount > 0) Then
            BindingNavigatorPositionItem.Text = VerificarIntervalo(BindingNavigatorPositionItem.Text)
            dgvProdutos.CurrentCell = dgvProdutos.Rows(CInt(BindingNavigatorPositionItem.Text) - 1).Cells(0)
        End If
    End Sub

    ''' <summary>
    ''' An emptied box is refilled with the current row's position when focus leaves it.
    ''' </summary>
    Private Sub BindingNavigatorPositionItem_Validating(sender As Object, e As CancelEventArgs) _
        Handles BindingNavigatorPositionItem.Validating

        If String.IsNullOrEmpty(BindingNavigatorPositionItem.Text) Then
            BindingNavigatorPositionItem.Text = dgvProdutos.CurrentRow.Index + 1
        End If
    End Sub

    ''' <summary>
    ''' Runs on every keystroke: it clears the error mark, then takes the first material that
    ''' BuscarMateriais returns for the text. Only numeric text with no match is flagged, so partial
    ''' descriptions show no error. Any exception just blanks the label.
    ''' </summary>
    Private Sub LocalizarProduto()
        Try
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto,
                                     "", ErrorIconAlignment.MiddleLeft)
            _codigoProduto = 0

            Dim material As Material =
                    _buscaMaterialServico.BuscarMateriais(txt_Produto.Text).FirstOrDefault
            If material IsNot Nothing Then
                lbl_Produto.Text = $"{material.Codigo} - {material.Descricao}"
                _codigoProduto = material.Codigo
            Else
                lbl_Produto.Text = String.Empty
                If IsNumeric(txt_Produto.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto,
                                             "Nenhum produto localizado!", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            lbl_Produto.Text = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the quantity over grid rows of the same material that are still short, in grid
    ''' order, filling each up to its difference. E.g. with rows needing 2 and 0 and a scan of 4,
    ''' the first row gets 2 and the other 2 go to the new-items list. Each changed row is saved
    ''' right away.
    ''' </summary>
    Private Sub AtualizarQuantidadeConferidaGrid(codigoProduto As Integer, quantidade As Decimal)
        If VerificarProdutoExiste(codigoProduto) Then
            ' The body runs once, because quantity is forced to 0 at its end.
            While quantidade > 0
                For Each linha As DataGridViewRow In dgvProdutos.Rows
                    If linha.Cells("colCodigoMaterial").Value = codigoProduto And
                        CDec(linha.Cells("colQuantidade").Value) > CDec(linha.Cells("colQuantidadeConferida").Value) Then
                        ' These two checks run one after the other. After the first sets quantity
                        ' to 0, the second is false, because the difference cell is never
                        ' negative.
                        If CDec(linha.Cells("colQuantidadeDiferenca").Value) >= quantidade Then
                            linha.Cells("colQuantidadeConferida").Value += quantidade
                            quantidade = 0
                        End If
                        If CDec(linha.Cells("colQuantidadeDiferenca").Value) < quantidade Then
                            linha.Cells("colQuantidadeConferida").Value += CDec(linha.Cells("colQuantidadeDiferenca").
                                Value)
                            quantidade =
                                quantidade - CDec(linha.Cells("colQuantidadeDiferenca").Value)
                        End If

                        ' The difference is recomputed from the cells before colouring, so the
                        ' colour reflects the new count.
                        linha.Cells("colQuantidadeDiferenca").Value = linha.Cells("colQuantidade").Value - linha.Cells(
                             "colQuantidadeConferida").Value
                        ColorirLinhaGrid(linha.Index)

                        ' Moves the cursor to the updated row so the user sees which item was
                        ' counted.
                        dgvProdutos.CurrentCell = linha.Cells(0)
                        linha.Selected = True

                        ' Uses the invoice item code, not the material code, so only this row's
                        ' entry is updated.
                        AtualizarQuatidadeConferidaListaProduto(
                            linha.Cells("colCodigo").Value,
                            linha.Cells("colQuantidadeConferida").Value,
                            linha.Cells("colQuantidadeDiferenca").Value
                        )
                        If quantidade = 0 Then Exit For
                    End If
                Next
                ' Any remainder beyond what the invoice rows needed becomes a new item.
                If quantidade > 0 Then
                    AdicionarProdutoListaInserirNovos(codigoProduto, quantidade)
                End If
                quantidade = 0
            End While

            AtualizarLinhaSelecionada(dgvProdutos.CurrentRow.Index)
        Else
            ' A material that is not on the invoice, including code 0 when nothing was found, goes
            ' straight to the new-items path, which ignores unknown materials.
            AdicionarProdutoListaInserirNovos(codigoProduto, quantidade)
        End If

        ' Afterwards the quantity panel is closed and reset to 1, the second grid is redrawn, and
        ' the product box is cleared for the next scan.
        InformarQuantidade(False)
        PopularGridNovos()
        txt_Produto.Text = String.Empty
        lbl_Produto.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Matches on the material code, which several invoice rows may share.
    ''' </summary>
    Private Function VerificarProdutoExiste(codigo As Integer) As Boolean
        Return _listaProdutos.
                    Find(Function(x) x.CodigoMaterial = codigo) IsNot Nothing
    End Function

    ''' <summary>
    ''' Copies the grid values into the matching list entry and saves that item at once, so counts
    ''' are kept even if the final save never runs.
    ''' </summary>
    Private Sub AtualizarQuatidadeConferidaListaProduto(codigo As Integer, quantidadeConferida As Decimal, quantidadeDiferenca As Decimal)
        Dim produto As DadosNotaFiscalItensConferir = _listaProdutos.
                                                        Find(Function(x) x.Codigo = codigo)
        If produto IsNot Nothing Then
            produto.QuantidadeConferida = quantidadeConferida
            produto.QuantidadeDiferenca = quantidadeDiferenca

            _notaVendaServico.AtualizarItemNotaVendaConferir(produto)
        End If
    End Sub

    ''' <summary>
    ''' When the text is numeric and Funcoes.Verifica_ErrorProvider returns True, a warning is shown
    ''' and Procedures.Seta_Foco_Erro is called. Otherwise the quantity box value, or 1 when it is
    ''' empty, is applied to the last material found.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If IsNumeric(txt_Produto.Text) AndAlso
                    Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Produto não encontrado. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Else
                AtualizarQuantidadeConferidaGrid(_codigoProduto, IIf(String.IsNullOrEmpty(txtQuantidade.Text), 1, txtQuantidade.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The lookup runs on every change, so _codigoProduto always matches the current text.
    ''' </summary>
    Private Sub txt_Produto_TextChanged(sender As Object, e As EventArgs) Handles txt_Produto.TextChanged
        LocalizarProduto()
    End Sub

    'Capturar tecla ESC para fechar a tela
    Private Sub frmConferenciaProdutosNotaFiscal_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles MyBase.KeyPress

        Try
            Dim Tecla As Integer = Asc(e.KeyChar) 'Pega o valor da tecla pressionada
            If Tecla = 27 Then Me.Close()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                   Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Responds only to the configured info and exit keys. The info key shows table information,
    ''' and the exit key disposes the form.
    ''' </summary>
    Private Sub frmConferenciaProdutosNotaFiscal_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles MyBase.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Procedures.Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                MyBase.Dispose()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                   Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Simulates the configured key through SendKeys, in brace syntax, so the KeyDown handler does
    ''' the work; the exit button below works the same way.
    ''' </summary>
    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                   Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, _
                                   Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any answer other than No removes the entry by material code, which is unique in the list.
    ''' The rest are then renumbered, and the message shows a 1-based item number.
    ''' </summary>
    Private Sub ExcluirItem(codigo As Integer, linha As Integer)
        If MsgBox($"Confirma Exclusão do Item: {linha + 1}?", MsgBoxStyle.YesNo + vbQuestion + vbDefaultButton2,  _
                   My.Application.Info.Title) <> MsgBoxResult.No Then
            _listaProdutosInserirNovos.
                    Remove(_listaProdutosInserirNovos.Find(Function(x) x.CodigoMaterial = codigo))
            AtualizarSequencia()
            PopularGridNovos()
        End If
    End Sub

    ''' <summary>
    ''' Hides this form and passes the searched code on as Codigo_Pesquisado. It then stores itself
    ''' in the billing form's frmConferenciaProdutosNotaFiscalAtualizar, which FormClosing clears
    ''' again, and loads the row's material and quantity there.
    ''' </summary>
    Private Sub NovoItem(linha As DataGridViewRow)
        Me.Hide()
        Variaveis.Codigo_Pesquisado = CLng(Variaveis.CodigoPesquisado)
        frm_Notas_Faturamento_Simplificado.BringToFront()
        frm_Notas_Faturamento_Simplificado.frmConferenciaProdutosNotaFiscalAtualizar = Me
        frm_Notas_Faturamento_Simplificado.CarregarDados(linha.Cells("colInserirCodigoMaterial").Value, linha.Cells("colInserirQuantidade").Value)
    End Sub

    ''' <summary>
    ''' Renumbers entries 1..n after a removal; e.g. removing the second of three leaves 1 and 2.
    ''' </summary>
    Private Sub AtualizarSequencia()
        For linha As Integer = 0 To _listaProdutosInserirNovos.Count - 1
            _listaProdutosInserirNovos.Item(linha).CodigoItem = linha + 1

        Next
    End Sub

    ''' <summary>
    ''' Enter returns focus to the product box; other keys go through the same character filter as
    ''' the position box.
    ''' </summary>
    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txtQuantidade.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            txt_Produto.Focus()
        Else
            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub btnInformarQuantidade_Click(sender As Object, e As EventArgs) Handles btnInformarQuantidade.Click
        InformarQuantidade(True)
    End Sub

    ''' <summary>
    ''' The quantity is reset to 1 on every call. True toggles the panel and False hides it, and
    ''' focus follows whichever input stays active.
    ''' </summary>
    Private Sub InformarQuantidade(ativar As Boolean)
        txtQuantidade.Text = 1
        pnlQuantidade.Visible = If(ativar, Not pnlQuantidade.Visible, False)

        If pnlQuantidade.Visible Then
            txtQuantidade.Focus()
        Else
            txt_Produto.Focus()
        End If
    End Sub

    Private Sub txtQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txtQuantidade.GotFocus
        Call Procedures.ComFocus(Me, txtQuantidade, "Quantidade.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txtQuantidade.LostFocus
        Call Procedures.SemFocus(Me, txtQuantidade, 1)
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call Procedures.ComFocus(Me, txt_Produto, "Código da produto.", 1)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

    ''' <summary>
    ''' The clicked column decides the action, but the action uses the grid's current row.
    ''' </summary>
    Private Sub dgvProdutosAdicionar_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles dgvProdutosAdicionar.CellContentClick
        Try
            If dgvProdutosAdicionar.RowCount > 0 Then
                If dgvProdutosAdicionar.Columns(e.ColumnIndex).Name = "colInserirExcluirItem" Then
                    Call ExcluirItem(dgvProdutosAdicionar.CurrentRow.Cells("colInserirCodigoMaterial").Value, dgvProdutosAdicionar.CurrentRow.Index)
                End If
                If dgvProdutosAdicionar.Columns(e.ColumnIndex).Name = "colInserirNovoItem" Then
                    Call NovoItem(dgvProdutosAdicionar.CurrentRow)
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click
        GavarConferencia()
    End Sub

    ''' <summary>
    ''' Disables navigation and the new-items grid, starts the loading indicator and runs the save
    ''' on a background task. The continuation runs on the captured UI scheduler, so it can touch
    ''' controls: it reports the base exception on failure, or confirms and closes on success.
    ''' </summary>
    Private Sub GavarConferencia()
        Try
            ' Captured here on the UI thread; the continuation needs it to run there.
            Dim scheduler As TaskScheduler = TaskScheduler.FromCurrentSynchronizationContext()

            Nav_bar.Enabled = False
            dgvProdutosAdicionar.Enabled = False

            Call Procedures.Loading_Inicia(False)

            Dim thrGravarAlteracaoItensNota As Task = New Task(Sub() GravarAlteracaoItensNota())

            thrGravarAlteracaoItensNota.Start()

            Task.WhenAll(
                thrGravarAlteracaoItensNota).
                ContinueWith(
                    Function(task)
                        Nav_bar.Enabled = True
                        dgvProdutosAdicionar.Enabled = True
                        If task.IsFaulted Then
                            Procedures.Trata_Erros(task.Exception.GetBaseException().Message & vbNewLine & "Natureza do Evento: " & NameOf(GavarConferencia),
                                                   Me.Name, Nothing)
                        Else
                            MessageBox.Show($"Conferência gravada com sucesso.", "Confirmação", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Call Procedures.Loading_Fim(False)
                            Me.Close()
                        End If
                    End Function, scheduler)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the whole item list in a single call, including counts already saved item by item.
    ''' </summary>
    Private Sub GravarAlteracaoItensNota()
        _notaVendaServico.AtualizarListaItemNotaVendaConferir(_listaProdutos)
    End Sub

    ''' <summary>
    ''' A close with reason None is ignored. Otherwise the billing form's reference is cleared, the
    ''' new-items list is emptied, and the form is disposed.
    ''' </summary>
    Private Sub frmConferenciaProdutosNotaFiscal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason <> CloseReason.None Then
            frm_Notas_Faturamento_Simplificado.frmConferenciaProdutosNotaFiscalAtualizar = Nothing
            _listaProdutosInserirNovos.Clear()
            MyBase.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Subtracts the given quantity from the material's new-item entry. E.g. an entry of 5 with 3
    ''' leaves 2, while 5 or more removes it and renumbers. The grid is not redrawn here.
    ''' </summary>
    Friend Sub AtualizarListaProdutosNovos(quantidade As Decimal, codigoMaterial As Integer)
        Dim produto As DadosNotaFiscalItensConferir = _listaProdutosInserirNovos.
                                                        Find(Function(x) x.CodigoMaterial = codigoMaterial)

        If produto IsNot Nothing Then
            If produto.Quantidade <= quantidade Then
                _listaProdutosInserirNovos.Remove(produto)
                AtualizarSequencia()
            Else
                produto.Quantidade -= quantidade
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the items from the database and rebuilds both grids, in the same order as Shown but
    ''' without resetting formats or images.
    ''' </summary>
    Friend Sub BuscarDadosEPopularGridItens()
        BuscarProdutos()
        PopularGrid()
        PopularGridNovos()
    End Sub
End Class
