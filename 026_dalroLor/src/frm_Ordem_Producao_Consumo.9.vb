' Event handlers for a production-order consumption form, which records the material consumed for
' each produced item. The technical-sheet button reads the products produced under the current
' entry and inserts one consumption row for each of their technical-sheet components. It then
' reloads the totals. Other handlers open lookup, history, cost and lot forms, passing the caller
' and the searched code through shared variables such as frm_Nome, frm_Chamou and
' Codigo_Pesquisado, and those variables must be set before each form is shown. Most exceptions
' are routed to Trata_Erros with the current method name appended.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the stock-lot lookup for the product typed in the item area.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' An empty or non-numeric product code ends the handler quietly, so the lookup only
            ' opens for a numeric product.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' Stores this form's name in the shared pointer before the lookup is shown, because
            ' the lookup is opened right after this assignment.
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch ex As Exception
            ' Builds the error text from the exception message plus the running method's name,
            ' read by reflection, so the log shows which handler failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For each product produced under the entry, reads its technical sheet and inserts one
    ''' consumption row per component, with quantities scaled by the produced quantity. Totals are
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub btn_Ficha_Tecnica_Click(sender As Object, e As EventArgs) Handles btn_Ficha_Tecnica.Click
        Try
            Dim cd_material As String = ""
            Dim nr_quantidade_produzida As String = ""
            Dim cd_item As String = ""
            ' CLng throws on an empty or non-numeric entry, which sends control to the Catch block
            ' before any query runs.
            Dim cd_entrada As Long = CLng(ed_Entrada.Text)

            st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            ' DoEvents lets the status label repaint before the blocking database calls.
            Application.DoEvents()

            Dim rst_Total As Recordset
            Dim sCargas As String

            rst_Total = New Recordset
            With rst_Total
                ' A client-side cursor is used so that RecordCount gives a real row count, which
                ' the checks below depend on.
                .ActiveConnection = CnBanco : .CursorLocation = CursorLocationEnum.adUseClient
                sCargas = "SELECT " & _
                              "CD_MATERIAL, " & _
                              "CD_ITEM, " & _
                              "NR_QUANTIDADE_PRODUZIDA " & _
                      "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                              "WHERE " & _
                                 "CD_ENTRADA = " & cd_entrada
                ' Abrir_RecordSet receives the caller and form name along with the SQL text and
                ' fills rst_Total.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Total, sCargas) 'Pesquisa no Banco.
                sCargas = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF

                        cd_material = .Fields("CD_MATERIAL").Value
                        ' The produced quantity is kept as a String and later converted implicitly
                        ' when it is multiplied by the sheet quantity.
                        nr_quantidade_produzida = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                        cd_item = .Fields("CD_ITEM").Value

                        ' Produced rows whose material code is not numeric are skipped, but the
                        ' outer MoveNext below still advances past them.
                        If IsNumeric(cd_material) Then
                            st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                            Application.DoEvents()

                            Dim rst_fichatecnica As New Recordset
                            With rst_fichatecnica
                                .ActiveConnection = CnBanco : .CursorLocation = CursorLocationEnum.adUseClient
                                ' The material code is concatenated straight into the query, so
                                ' the view is filtered by that produced material.
                                sCargas = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE " & _
                                          "CD_MATERIAL = " & cd_material
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_fichatecnica, sCargas) 'Pesquisa no Banco.
                                sCargas = String.Empty

                                If .RecordCount > 0 Then
                                    .MoveFirst()

                                    ' Numbering starts after the consumption rows already saved
                                    ' for the entry; for example, 3 existing rows make the first
                                    ' new item 4. The count is read again for each produced
                                    ' product, after earlier inserts.
                                    Dim Item_Consumo As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & cd_entrada) + 1
                                    While Not .EOF
                                        st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()
                                        ' The average cost comes back formatted for the locale, so
                                        ' commas are replaced with dots to form a SQL decimal
                                        ' literal; for example, "12,5" becomes "12.5".
                                        Dim nCusto As String = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")

                                        st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()
                                        ' Text columns have single quotes doubled and Null turned
                                        ' into an empty string by the & "" concatenation. Quantity
                                        ' and cost values are converted with CDbl and given dot
                                        ' decimals. Worked example: sheet quantity 2, sheet cost 3
                                        ' and produced quantity 5 give a sheet quantity of 2, a
                                        ' sheet cost of 3, an applied quantity of 10 and an
                                        ' applied total cost of 30.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (" &
                                                                    "    CD_ENTRADA, " &
                                                                    "    CD_MATERIAL, " &
                                                                    "    CD_ITEM, " &
                                                                    "    CD_ITEM_PRODUZIDO, " &
                                                                    "    CD_USUARIO, " &
                                                                    "    CD_USUARIOAT, " &
                                                                    "    DS_MATERIAL, " &
                                                                    "    DS_UNIDADE, " &
                                                                    "    VL_CUSTO_MEDIO, " &
                                                                    "    NR_QUANTIDADE_FT, " &
                                                                    "    VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                                    "    NR_QUANTIDADE_APONTADA, " &
                                                                    "    VL_CUSTO_TOTAL_QUANTIDADE_APONTADA" &
                                                                    ")" &
                                                            "VALUES " &
                                                                    "(" & cd_entrada & ", " &
                                                                    .Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                                    Item_Consumo & ", " &
                                                                    cd_item & ", " &
                                                                    Codigo_Usuario & ", " &
                                                                    Codigo_Usuario & ", " &
                                                                    "'" & Replace(.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " &
                                                                    "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                                    nCusto & ", " &
                                                                    Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                                    Replace(CDbl(.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                                                    Replace(CDbl(.Fields("NR_QUANTIDADE").Value * nr_quantidade_produzida), ",", ".") & ", " &
                                                                    Replace(CDbl(.Fields("VL_CUSTO").Value * (CDbl(.Fields("NR_QUANTIDADE").Value * nr_quantidade_produzida))), ",", ".") &
                                                            ")")
                                        ' Keeps CD_ITEM unique and sequential within the rows
                                        ' inserted in this loop.
                                        Item_Consumo = Item_Consumo + 1

                                        .MoveNext()
                                    End While
                                End If
                                ' The inner recordset is closed whether or not it returned rows.
                                .Close()
                                rst_fichatecnica = Nothing
                            End With
                        End If
                        ' Advances the produced-products recordset, whether or not the current row
                        ' was imported.
                        .MoveNext()
                    End While
                Else
                    ' When the entry has no produced products, nothing is inserted and only the
                    ' totals reload below takes effect.
                    cd_material = ""
                    nr_quantidade_produzida = ""
                    cd_item = ""
                End If
                ' Totals are reloaded before the outer recordset closes, so the grid reflects any
                ' rows inserted above.
                Call Carrega_Totais_Itens()
                .Close()
                rst_Total = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked produced product into the item area, then reloads the consumption
    ''' grid and locates its current row.
    ''' </summary>
    Private Sub dgv_Produtos_Produzido_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Produtos_Produzido.DoubleClick
        Try
            If dgv_Produtos_Produzido.RowCount > 0 Then
                ' Novo(0) runs before the fields are filled, so the selected row's values set next
                ' take the place of whatever it left there.
                Call Novo(0)

                'Carrega Linha Atual.
                Linha_Atual_Produzido = dgv_Produtos_Produzido.CurrentRow.Index
                'Carrega Produto.
                ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_ITEM_PRODUZIR").Value ' Código do Item.
                ' The label keeps the bare material code, while the line below shows code and
                ' description joined, such as "15 - description".
                lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value ' Código do Produto.
                lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells("DS_MATERIAL_PRODUZIR").Value ' Descrição do Produto.

            End If

            ' The grid reload and locate run even when the produced-products grid is empty.
            Call Carrega_Grid_Itens()
            If dgv_Detalhamento.RowCount > 0 Then
                ' Both shared variables receive the same CD_ITEM of the current detail row before
                ' Localizar uses them.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value ' Código do OF Consumo.
                CodigoItemPesquisadoProduzido = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value ' Código do OF Consumo.

                ' Linha_Atual records the current detail row index before Localizar runs.
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' F5 opens the same lot lookup as the lot button, but records the caller in frm_Chamou rather
    ''' than frm_Nome.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Apontada.KeyDown
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a number, meaning a record is loaded.
        If IsNumeric(lbl_ID.Text) = True Then

            'Recebe Ponteiros.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        '------------------------------------------ COM FOCUS -----------------------------------------
        'CONDIÇÃO: Quando o Cursor Estiver no Text Box.
        '1 - Nome do Formulário Pai.
        '2 - Nome do Text Box.
        '3 - Descrição a ser mostrada.
        '4 - Tipo do Tema [ 0 = Book; 1 = Mivorio ]
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        '------------------------- SEM FOCUS ------------------------------
        'CONDIÇÃO: Quando o Cursor Deixar o Text Box.
        '1 - Nome do Formulário Pai.
        '2 - Nome do Text Box.
        '3 - Tipo do Tema [ 0 = Book; 1 = Mivorio ]
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    ''' <summary>
    ''' Enter without Ctrl held asks before saving. With Ctrl held, this handler does nothing.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                ' DefaultButton2 makes No the default, so a second Enter at the prompt does not
                ' save.
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    '------------------------------------- NOVO ITEM -------------------------------------
                    'CONDIÇÃO: [1 - Novo Cabeçalho / 0 - Novo Item]
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub
    Private Sub btn_NumerosDeSerie_Click(sender As Object, e As EventArgs) Handles btn_NumerosDeSerie.Click
        ' The serial-number detail opens only when a record is loaded (lbl_ID is numeric).
        If IsNumeric(lbl_ID.Text) = True Then

            'Centraliza Forms.
            Call Centra_Detalhamento(frm_Ordem_Producao_Consumo_Numero_Serie, 1)
        End If
    End Sub
    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub
    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' The configured search key opens the same lookup as the warehouse button. The
            ' KeyEventArgs is passed on as a plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Almoxarifado_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        'CONDIÇÃO: Quando o Cursor Deixar o Text Box.
        '1 - Nome do Formulário Pai.
        '2 - Nome do Text Box.
        '3 - Tipo do Tema [ 0 = Book; 1 = Mivorio ]
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub
    ''' <summary>
    ''' Validates the warehouse code for the current company and branch. Only a numeric code with no
    ''' matching row cancels validation and keeps focus here.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty field shows the required-field error and clears the description, but does
            ' not cancel, so focus can still leave.
            If txt_Almoxarifado.Text = "" Then
                '------------------------------------------ PROVIDER ERRO ------------------------------------------
                'CONDIÇÃO: Obriga o Usuário a Colocar um Valor no Text Box.
                '1 - nome do ErrorProvider.
                '2 - Nome do Text Box Validado.
                '3 - Mensagem a Ser Mostrada.
                '4 - Alinhamento da Icone.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Almoxarifado.Text = ""
            ElseIf txt_Almoxarifado.Text = txt_DescCampo Then
            Else
                ' A non-numeric value, other than the txt_DescCampo text which leaves everything
                ' unchanged, falls to the Else branch, which clears the label and the error.
                If IsNumeric(txt_Almoxarifado.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                    Application.DoEvents()

                    Dim rst_LOC As New Recordset
                    Dim sLOC As String = ""

                    With rst_LOC
                        .ActiveConnection = CnBanco : .CursorLocation = CursorLocationEnum.adUseClient
                        ' The lookup is restricted to the logged-in company and branch, so a code
                        ' from another branch counts as not found.
                        sLOC = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & _
                               " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_LOC, sLOC) 'Pesquisa no Banco.
                        sLOC = String.Empty

                        ' No row shows the not-found error and sets e.Cancel, which blocks the
                        ' focus change until the code is corrected.
                        If .RecordCount = 0 Then
                            ' ----------------------------------------- PROVIDER ERRO ------------------------------------------
                            'CONDIÇÃO: Obriga o Usuário a Colocar um Valor no Text Box.
                            '1 - nome do ErrorProvider.
                            '2 - Nome do Text Box Validado.
                            '3 - Mensagem a Ser Mostrada.
                            '4 - Alinhamento da Icone.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)

                            'Cancela Pesquisa.
                            e.Cancel = True
                        Else
                            ' A match fills the description label, and the empty message that
                            ' follows removes any earlier error icon.
                            lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value

                            '------------------------------------------ PROVIDER ERRO ------------------------------------------
                            'CONDIÇÃO: Não Existe Erro na Validação.
                            '1 - nome do ErrorProvider.
                            '2 - Nome do Text Box Validado.
                            '3 - Mensagem a Ser Mostrada.
                            '4 - Alinhamento da Icone.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The recordset is closed on both the found and not-found paths.
                        .Close()
                        rst_LOC = Nothing
                    End With
                Else
                    lbl_Almoxarifado.Text = ""
                    '------------------------------------------ PROVIDER ERRO ------------------------------------------
                    'CONDIÇÃO: Quando não Existir a Validação, Limpa ErrorProvider.
                    '1 - nome do ErrorProvider.
                    '2 - Nome do Text Box Validado.
                    '3 - Mensagem a Ser Mostrada.
                    '4 - Alinhamento da Icone.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The "_Almoxarifado" suffix sets this request apart from the plain form name used by
            ' other lookups on this form.
            frm_Nome = Me.Name & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' Requires a loaded record. Entry, entity, issue date, user and the applied cost total are
        ' copied into the cost-breakdown form before it is shown.
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Chamou = Me.Name

            'Envia Dados.
            frm_Custos_Desdobramentos.ed_Lancamento.Text = ed_Entrada.Text
            frm_Custos_Desdobramentos.ed_Entidade.Text = ed_Entidade.Text
            frm_Custos_Desdobramentos.ed_DtEmissao.Text = ed_DtEmissao.Text
            ' The amount to break down is taken from the applied-cost total text box.
            frm_Custos_Desdobramentos.ed_VlTotal.Text = txt_VlCusto_Apontado.Text
            frm_Custos_Desdobramentos.ed_Usuario.Text = ed_Usuario.Text

            'Centraliza Forms.
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub
    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        ' Marks the call as coming from a registration link, while frm_Chamou records this form as
        ' the caller.
        frm_Nome = "CHAMOU_CADASTRO"
        'Pesquisa Padrao
        frm_Chamou = Me.Name

        'Ponteiro com o Código Pesquisado.
        If IsNumeric(txt_Lote.Text) Then
            ' Codigo_Pesquisado changes only for a numeric lot; otherwise it keeps whatever value
            ' it had before.
            Codigo_Pesquisado = txt_Lote.Text
        End If
        'Recebe Valor do Provider.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        'Função Centraliza e Carrega Forms.
        Call CentraMDIFilho_Modal(frm_Lotes)
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Simulates a press of the configured delete key: the key name from
            ' Busca_Descricao_Tecla is wrapped in braces, as SendKeys expects for named keys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The user must confirm the cost-breakdown deletion first. The breakdowns for the entry are
    ''' deleted before the multiple-deletion form opens, even if that form then deletes nothing.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            If Not (Confirma_Exclusao_Custos_Desdobramentos()) Then Exit Sub

            'Excluir Desdobramentos
            Call Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & CLng(ed_Entrada.Text))

            '------------------------------------------ Excluir Multiplos ------------------------------------------
            frm_Nome = Me.Name
            ' After the deletion form closes, unavailable lots, the grid, the item data and the
            ' totals are reloaded in that order.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            Call CarregarLotesQuantidadeIndisponivel(ed_Entrada.Text, "TBL_ORDEM_PRODUCAO_CONSUMO", LotesIndisponiveis)
            Call Carrega_Grid_Itens()

            Call Atualiza_Item()
            Call Carrega_Totais_Itens()

            Dim identificadorProduto As Integer
            ' The product code is read before it is cleared below. TryParse leaves 0 when the
            ' field is empty or not a number.
            Integer.TryParse(txt_Produto.Text, identificadorProduto)

            ' Novo(2) runs before the item fields, including the product code read above, are
            ' cleared just below.
            Call Novo(2)

            ' Resetar campos de Item
            txt_Produto.Text = ""
            lbl_Produto.Text = ""
            txt_NrQuantidade_Apontada.Text = ""

            ' txt_DescCampo is reset along with the item fields.
            txt_DescCampo = ""

            ' Calcula quais lotes não podem ser selecionados
            If _loteServico.UsaControleLote(identificadorProduto) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica() <> Mivorio.Empresarial.BD.Enumeradores.TipoBuscaAutomaticaLote.Nenhum Then
                ' The unavailable-lot list is emptied before VerificarDisponibilidadeLote rebuilds
                ' it for the entry.
                loteIndisponivel = ""
                Call VerificarDisponibilidadeLote(ed_Entrada.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                         System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the entry has no cost breakdowns or the user confirms with OK. It returns
    ''' False on Cancel or on any exception, such as a non-numeric entry in CLng.
    ''' </summary>
    Private Function Confirma_Exclusao_Custos_Desdobramentos() As Boolean
        Try
            If Busca_Count("TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & CLng(ed_Entrada.Text)) > 0 Then
                'PERGUNTA:
                If MsgBox(" Atenção! Existem desdobramentos de custo nos produtos consumidos! " & vbNewLine & _
                          " Os mesmos serão excluídos.", MsgBoxStyle.OkCancel, My.Application.Info.Title) = vbOK Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub frm_Ordem_Producao_Consumo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The material repository is created at load time with the shared base repository
        ' instance, so it exists before any handler runs.
        _materialRepositorio = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    End Sub
End Class
