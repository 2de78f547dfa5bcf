' Implements the price-table items form: it rebuilds an item's unit price from the base price plus
' discount, tax and margin fields, loads the table's items into the grid, renumbers them, and
' imports a price file through a business service. Load binds the module-level recordsets to the
' shared connection and reads company/branch settings. Shown then aligns the headers, loads header
' and totals, and may locate a record. Closing asks whether to save, and Closed releases the
' recordsets. The recordsets, the discount strings and the selection state (Linha_Atual, iTopRow,
' Nr_Ordem_Itens) are shared with the form's other partial files.
Imports System.IO
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds txt_VlUnitario from txt_VlBase_Tabela on every call, so repeated calls never stack
    ''' on an earlier result. Example: base 100, additional "10+5", promotional empty, margin 20
    ''' gives 100 → 90 → 85.5 → 102.6.
    ''' </summary>
    Private Sub ValidarDescontoAdicionalPromocional(ByVal margemSituacaoTributaria As Boolean, ByVal aliqotaIpi As Boolean)
        ' With both discount fields blank the unit price is left exactly as it was, even if the
        ' flags or the margin changed.
        If Not Trim(txt_Desconto_Adicional.Text) = "" Or Not Trim(txt_Desconto_Promocional.Text) = "" Then
            ' The base text is converted to a number for this test, so it must hold a number; a
            ' zero or negative base leaves the unit price unchanged.
            If txt_VlBase_Tabela.Text > 0 Then
                txt_VlUnitario.Text = txt_VlBase_Tabela.Text

                Dim Dscs() As String

                ' Discounts are written as percentages joined by "+", for example "10+5" becomes
                ' {"10","5"}; each piece goes through CDbl and so must be numeric.
                If Not Trim(txt_Desconto_Adicional.Text) = "" Then Dscs = Split(txt_Desconto_Adicional.Text, "+")

                ' Dscs stays Nothing when the additional field is blank, which skips the loop.
                If Not Dscs Is Nothing Then
                    For iXX As Integer = 0 To UBound(Dscs)
                        ' Each percentage applies to the already discounted value, so "10+5" takes
                        ' 14.5% off in total, not 15%.
                        txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) - CDbl(txt_VlUnitario.Text) * (CDbl(Dscs(iXX)) / 100)
                    Next iXX
                End If

                ' Reset so that a blank promotional field does not apply the additional discounts
                ' a second time.
                Dscs = Nothing

                If Not Trim(txt_Desconto_Promocional.Text) = "" Then Dscs = Split(txt_Desconto_Promocional.Text, "+")

                If Not Dscs Is Nothing Then
                    For iXX As Integer = 0 To UBound(Dscs)
                        ' Promotional discounts compound on top of the result of the additional
                        ' ones.
                        txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) - CDbl(txt_VlUnitario.Text) * (CDbl(Dscs(iXX)) / 100)
                    Next iXX
                End If

                ' Nr_Margem_ST and Pr_IPI are form-level values, not parameters; the two flags
                ' only decide whether each is added.
                If margemSituacaoTributaria Then
                    If CDbl(Nr_Margem_ST) > 0 Then
                        txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + CDbl(txt_VlUnitario.Text) * (CDbl(Nr_Margem_ST) / 100)
                    End If
                End If

                If aliqotaIpi Then
                    If CDbl(Pr_IPI) > 0 Then
                        txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + CDbl(txt_VlUnitario.Text) * (CDbl(Pr_IPI) / 100)
                    End If
                End If

                ' The margin comes last, so it also compounds over the ST and IPI additions
                ' already applied.
                If CDbl(txt_VlMargem.Text) > 0 Then
                    txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + CDbl(txt_VlUnitario.Text) * (CDbl(txt_VlMargem.Text) / 100)
                End If

                ' Every step stores its result back in the text box and converts it again, so only
                ' this final value is rounded, to 4 decimals.
                txt_VlUnitario.Text = Math.Round(CDbl(txt_VlUnitario.Text), 4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid from the items view for the current table code and restores the selected
    ''' row and scroll position kept in Linha_Atual and iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbItens As New DataSet
            Dim BndSource As BindingSource = New BindingSource
            ' Val yields 0 for text that does not start with a number, so a blank table code runs
            ' the query with code 0.
            Dim Sql As String = "SELECT * FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE (CD_TABELA_PRECO = " & Val(ed_Tabela.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' Lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Sql, TbItens, "SEL_TABELA_PRECOS_ITENS", 0)

            BndSource.DataSource = TbItens
            BndSource.DataMember = TbItens.Tables("SEL_TABELA_PRECOS_ITENS").TableName

            dgv_Detalhamento.DataSource = BndSource

            ' The query always returns items in ascending order; mode 1 reverses them on the
            ' client through the BindingSource.
            If Nr_Ordem_Itens = 1 Then
                BndSource.Sort = "CD_ITEM DESC"
            End If

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()

                ' Linha_Atual must be a valid row index; a negative value skips restoring the
                ' selection. Only the ascending mode also selects the first cell and restores the
                ' scroll position.
                If Nr_Ordem_Itens = 1 Then
                    If Linha_Atual >= 0 Then
                        dgv_Detalhamento.Rows(0).Selected = False
                        dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    End If
                Else
                    If Linha_Atual >= 0 Then
                        dgv_Detalhamento.Rows(0).Selected = False
                        dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                        dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                        dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If
            End If

            Loading_Fim(False)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM to 1..n in the current item order, for example items 2, 5, 9 become 1, 2,
    ''' 3. Ascending order matters: each new number is at most the old one, so the target number is
    ''' always already free.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItens As New ADODB.Recordset
            Dim Sql As String

            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client cursor keeps the fetched values, so each loop reads the item's
                ' original number even after earlier rows have been updated.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE (CD_TABELA_PRECO = " & Val(ed_Tabela.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Num_Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF
                        ' Each row is its own UPDATE, keyed by table code and original item
                        ' number.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET CD_ITEM = " & Num_Item & " WHERE (CD_TABELA_PRECO = " & Val(ed_Tabela.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Num_Item += 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TbItens = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment for the fixed set of columns; if any named column is missing, the
    ''' exception skips the remaining lines.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("CD_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_LUCRO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_LUCRO_MINIMO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turned off so that later binding in Carrega_Grid_Itens keeps the designer-defined
            ' columns instead of generating one per view field.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the file exists and asks for confirmation, then hands the opened text reader and
    ''' the current user code to the service, and finally reloads the grid.
    ''' </summary>
    Private Sub Importar_Produtos(Ds_Arquivo As String)
        Try
            If Not File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação dos Materiais não Localizado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo de Tabela de Preço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Dim servico = New Mivorio.Empresarial.Negocios.Estoque.TabelaPrecoServico(RepositorioBaseEmpresarial.ObterInstancia)
            servico.GravarTabelaServico(File.OpenText(Ds_Arquivo), Variaveis.Codigo_Usuario)

            MsgBox("Importação Executada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ' Refreshes the grid so the imported rows appear.
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only when its State is 1 (open) and then released; the discount
    ''' strings are cleared here as well as in FormClosing.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTabela_PrecosItens.State = 1 Then TbTabela_PrecosItens.Close()

            TbTabela_PrecosItens = Nothing

            If TbTabela_Precos_Total.State = 1 Then TbTabela_Precos_Total.Close()

            TbTabela_Precos_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Desconto_Adicional = ""
            Desconto_Promocional = ""

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configurable key codes in Variaveis to toolbar actions, and only when Shift is not
    ''' held; e.Handled stays False so the key keeps propagating.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Itens_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False

                ' Focuses the product field before Novo or Cancelar reset the form, so typing can
                ' start there.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()

                Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False

                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_Produto.Enabled = True Then txt_Produto.Focus()

                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Informacao_Tabelas(Me, "TBL_TABELA_PRECOS_ITENS", "SEL_TABELA_PRECOS_ITENS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tabela_Precos_Itens_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Headers are aligned before any data loads; when the form is opened from the registration
    ''' screen with a searched code, it jumps straight to that record.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Itens_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Alinha_Header()

            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            Select Case Frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because FormClosing reads X_Alterar from TbPermissoes.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbTabela_PrecosItens
                .ActiveConnection = ConexaoBd.CnBanco

                ' Both shared recordsets use server-side cursors on the common connection; they
                ' are closed in FormClosed.
                .CursorLocation = CursorLocationEnum.adUseServer
            End With

            With TbTabela_Precos_Total
                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseServer
            End With

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA")

            Dim repositorioConfiguracao = New RepositorioConfiguracaoPadraoPedidosVenda(RepositorioBaseEmpresarial.ObterInstancia,
                ConexaoBd.CnBanco, New BancoContexto(ConexaoBd.CnBanco))

            ' The setting is read per company and branch and only controls whether the import
            ' button is shown.
            _importarItensArquivo = (repositorioConfiguracao _
                .BuscarConfiguracaoDeVenda(Variaveis.Codigo_Empresa,
                                           Variaveis.Codigo_Filial)).ImportarItensArquivoCsv

            _tabelaPrecoServico = New BuscaTabelaPrecoServico(New BancoContexto(ConexaoBd.CnBanco))

            If _importarItensArquivo Then
                btn_ImportarItens.Visible = True
            End If

            Carrega_Configuracoes_Filial()

            ' Ends by putting the form in new-record mode.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with edit permission are prompted; a disabled Edit button is taken to mean a
    ''' record is being edited and not yet saved.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled = True Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel returns before the ErrorProvider check, so the form stays
                            ' open.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' Overwrites any earlier e.Cancel, so after Yes or No the form stays open when
                ' validation errors remain.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

                Desconto_Adicional = ""
                Desconto_Promocional = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The typed character is replaced with the code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
