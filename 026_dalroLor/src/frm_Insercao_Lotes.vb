''' <summary>
''' Lets the user spread a required quantity of one material across stock lots, for a row picked in
''' one of two caller forms named by Variaveis.frm_Chamou: a production order or a stock transfer
''' request. On Load the required total is summed from the caller's grid. On Shown, Pesquisar lists
''' lots with a positive balance together with any allocation already saved in the matching
''' temporary table, and the informed total is recomputed after each cell edit. OK saves only when
''' both totals match: it rewrites the temporary rows for the caller's current item, then raises
''' InsercaoQuantidadesLoteFinalizada and closes. Every step reads the caller's CurrentRow, so that
''' row must stay selected while this form is open. GravacaoFalhou carries a save failure from the
''' Gerar methods back to FinalizarInsercaoLotes.
''' </summary>
Public Class frm_Insercao_Lotes

    ''' <summary>
    ''' Character codes compared against Asc(e.KeyChar) in the KeyPress handler, for Enter and Esc.
    ''' </summary>
    Private Const TECLA_ENTER As Integer = 13
    Private Const TECLA_ESC As Integer = 27

    ''' <summary>
    ''' Raised only by FinalizarInsercaoLotes, just before the form closes.
    ''' </summary>
    Public Event InsercaoQuantidadesLoteFinalizada()

    ''' <summary>
    ''' Reset to False before each save attempt. Set to True inside the catch blocks of both Gerar
    ''' methods and read right after they return.
    ''' </summary>
    Private GravacaoFalhou As Boolean

    ''' <summary>
    ''' The information and exit keys come from configured codes in Variaveis. The test e.Shift = 0
    ''' holds only when Shift is not pressed, because False converts to 0. The toolbar buttons send
    ''' these same keys through SendKeys, so a key press and a click both end up here.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Variaveis.Cd_InfoTab AndAlso e.Shift = 0 Then
            e.Handled = False
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES", "")
        ElseIf e.KeyCode = Variaveis.Cd_Sair AndAlso e.Shift = 0 Then
            e.Handled = False
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Esc always closes the form, whatever key is configured as exit. Enter goes to Enter_Tab
    ''' together with the event arguments. A single character matches at most one of the two checks.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If Asc(e.KeyChar) = TECLA_ESC Then
            Me.Close()
        End If

        If Asc(e.KeyChar) = TECLA_ENTER Then
            Call Enter_Tab(Me, e)
        End If

    End Sub

    ''' <summary>
    ''' Runs before Shown, so the required total is on screen before the lot grid is filled. Any
    ''' error is reported through Trata_Erros with the method name, and the form stays open.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Call CarregarConfiguracoesFormulario()
            Call CarregarQuantidadeTotal()
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Pesquisar has to run first, because the informed total is summed from the NR_QUANTIDADE
    ''' values it loads. Those values are the allocation saved earlier, or 0.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown

        Call Pesquisar()
        Call CarregarQuantidadeInformada()

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        ' Wraps the configured key's description in braces and sends it, so the click goes through
        ' the KeyDown handler instead of duplicating its logic.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
    End Sub

    Private Sub cmd_Ok_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Ok.Click
        ' All checks and saving happen in FinalizarInsercaoLotes. The button only starts it.
        Call FinalizarInsercaoLotes()
    End Sub

    Private Sub dgv_Pesquisa_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit

        ' The informed total is refreshed after the edited lot is checked against its stock. A
        ' rejected value is reset to zero.
        If Not ValidarQuantidadeInformadaLote() Then
            Me.dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE").Value = 0
        End If
        Call CarregarQuantidadeInformada()

    End Sub

    Private Sub CarregarConfiguracoesFormulario()

        'Carrega as Imagens a ser utilizada no ToolStrip conforme cada Janela.
        Call CarregarImagensBotoesBarraMenu()

        'Carrega as Dicas da barra de Menus.
        Call Dicas_BarraMenu(Me, bar_Menu)

        'Carrega as Configurações dos Formulários
        Call Carrega_Configuracoes_Formulario(Me)

    End Sub

    ''' <summary>
    ''' The toolbar shares frm_Principal's image list, so its icons are picked by position in that
    ''' list. Reordering that list changes these buttons.
    ''' </summary>
    Private Sub CarregarImagensBotoesBarraMenu()

        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

    ''' <summary>
    ''' Adds NR_QUANTIDADE_CONSUMO (or NR_QUANTIDADE for transfers) over every caller row whose item
    ''' and material equal the current row's, the current row included. Example: current row item 5,
    ''' material 7, quantity 10; another row 5/7 with 4; a row 5/8 with 3; the total is 14. If
    ''' frm_Chamou matches neither caller, the label shows 0.00000.
    ''' </summary>
    Private Sub CarregarQuantidadeTotal()

        Dim Lote_Quantidade As Double = 0

        If Variaveis.frm_Chamou.Equals("frm_Ordem_Producao_Controle_Lotes") Then

            For i As Int32 = 0 To frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.RowCount - 1

                If frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ITEM_CONSUMO").Value = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.Rows(i).Cells("CD_ITEM_CONSUMO").Value _
                AndAlso frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_MATERIAL_CONSUMO").Value = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.Rows(i).Cells("CD_MATERIAL_CONSUMO").Value Then
                    Lote_Quantidade = Lote_Quantidade + CDbl(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.Rows(i).Cells("NR_QUANTIDADE_CONSUMO").Value)
                End If

            Next

        ElseIf Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias_Controle_Lotes") Then

            For i As Int32 = 0 To frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.RowCount - 1

                If frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_ITEM").Value = frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.Rows(i).Cells("CD_ITEM").Value _
                AndAlso frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value = frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.Rows(i).Cells("CD_MATERIAL").Value Then
                    Lote_Quantidade = Lote_Quantidade + CDbl(frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.Rows(i).Cells("NR_QUANTIDADE").Value)
                End If

            Next

        End If

        ' The five-decimal format matters. FinalizarInsercaoLotes compares this label's text with
        ' lbl_QuantidadeInformada, so both labels must use the same format.
        Me.lbl_QuantidadeTotal.Text = Format(Lote_Quantidade, "#0.00000")

    End Sub

    ''' <summary>
    ''' Sums NR_QUANTIDADE over all grid rows. The query uses COALESCE, and
    ''' ValidarQuantidadeInformadaLote turns a DBNull cell into 0, so every value here is numeric.
    ''' </summary>
    Private Sub CarregarQuantidadeInformada()

        Dim QuantidadeInformada As Double = 0

        For i As Int32 = 0 To Me.dgv_Pesquisa.RowCount - 1
            QuantidadeInformada = QuantidadeInformada + CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value)
        Next

        Me.lbl_QuantidadeInformada.Text = Format(QuantidadeInformada, "#0.00000")

    End Sub

    Private Sub FinalizarInsercaoLotes()

        Try

            ' The comparison is made on the rounded label texts, not the raw sums, so differences
            ' past the fifth decimal count as equal. For example, 10.000001 and 10 both show as
            ' 10.00000.
            If ToDouble(Me.lbl_QuantidadeTotal.Text, 0D) = ToDouble(Me.lbl_QuantidadeInformada.Text, 0D) Then

                GravacaoFalhou = False
                If Variaveis.frm_Chamou.Equals("frm_Ordem_Producao_Controle_Lotes") Then
                    Call GerarLotesOrdemProducao()
                ElseIf Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias_Controle_Lotes") Then
                    Call GerarLotesSolicitacaoTransferencia()
                End If

                ' The event is raised only after the totals match and the rows are written. Both
                ' save methods catch their own errors and set GravacaoFalhou, so it is not raised
                ' and the form stays open when a statement there failed.
                If Not GravacaoFalhou Then
                    RaiseEvent InsercaoQuantidadesLoteFinalizada()
                    Me.Close()
                End If

            Else
                ' On a mismatch nothing is written and the form stays open for correction.
                MsgBox("Quantidade Informada Diferente da Quantidade Total.", MsgBoxStyle.Exclamation)
            End If

        Catch Ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", Ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the saved lot allocation for this user, produced item and material, and consumed
    ''' item and material. It deletes those rows, then inserts one row per lot with a positive
    ''' quantity. Afterwards it shrinks or removes the caller's CD_ID row by the amount inserted.
    ''' </summary>
    Private Sub GerarLotesOrdemProducao()

        Try

            ' Read from the caller's grid before any statement runs. It is used as the base for
            ' the remainder at the end.
            Dim QuantidadeItem As Double = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("NR_QUANTIDADE_CONSUMO").Value
            Dim QuantidadeInserida As Double = 0

            Dim SQLConsulta As New System.Text.StringBuilder

            ' The delete comes first, so saving again after reopening replaces the earlier
            ' allocation instead of adding to it. Pesquisar shows these same rows through its LEFT
            ' JOIN.
            SQLConsulta.Append("DELETE FROM TMP_ORDEM_PRODUCAO_CONTROLE_LOTES ")
            SQLConsulta.Append(String.Format("WHERE CD_USUARIO = {0} ", Variaveis.Codigo_Usuario))
            SQLConsulta.Append(String.Format("  AND CD_ITEM_PRODUZIDO = {0} ", frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value))
            SQLConsulta.Append(String.Format("  AND CD_MATERIAL_PRODUZIDO = {0} ", frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value))
            SQLConsulta.Append(String.Format("  AND CD_ITEM_CONSUMO = {0} ", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ITEM_CONSUMO").Value))
            SQLConsulta.Append(String.Format("  AND CD_MATERIAL_CONSUMO = {0} ", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_MATERIAL_CONSUMO").Value))

            ConexaoBd.CnBanco.Execute(SQLConsulta.ToString)

            For i As Int32 = 0 To Me.dgv_Pesquisa.RowCount - 1
                ' Lots left at zero are skipped, so they get no row and do not count toward
                ' QuantidadeInserida.
                If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value) > 0 Then

                    QuantidadeInserida += CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value)

                    ' The literal NULL is inserted unless the company uses warehouse control and
                    ' the caller's CD_ALMOXARIFADO is numeric.
                    Dim CD_ALMOXARIFADO As String = "NULL"
                    Dim Insert As New System.Text.StringBuilder

                    ' The company flag is queried again for every lot inserted. The caller's
                    ' warehouse is copied only when that flag comes back true.
                    If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_USA_CONTROLE_ALMOXARIFADO FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa), False, False) Then
                        If IsNumeric(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ALMOXARIFADO").Value) Then
                            CD_ALMOXARIFADO = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ALMOXARIFADO").Value
                        End If
                    End If

                    Insert.Append("INSERT INTO TMP_ORDEM_PRODUCAO_CONTROLE_LOTES ( ")
                    Insert.Append("           CD_ALMOXARIFADO, ")
                    Insert.Append("           CD_ITEM_CONSUMO, ")
                    Insert.Append("           CD_ITEM_PRODUZIDO, ")
                    Insert.Append("           CD_LOTE, ")
                    Insert.Append("           CD_MATERIAL_CONSUMO, ")
                    Insert.Append("           CD_MATERIAL_PRODUZIDO, ")
                    Insert.Append("           CD_TABELA, ")
                    Insert.Append("           CD_USUARIO, ")
                    Insert.Append("           DS_REGRA_TABELA, ")
                    Insert.Append("           NR_QUANTIDADE, ")
                    Insert.Append("           VL_CUSTO, ")
                    Insert.Append("           X_USADO_PRODUCAO ")
                    Insert.Append("       ) ")
                    Insert.Append("VALUES ( ")
                    Insert.Append(String.Format("          {0}, ", CD_ALMOXARIFADO))
                    Insert.Append(String.Format("          {0}, ", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ITEM_CONSUMO").Value))
                    Insert.Append(String.Format("          {0}, ", frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value))
                    Insert.Append(String.Format("          {0}, ", Me.dgv_Pesquisa.Rows(i).Cells("CD_LOTE").Value))
                    Insert.Append(String.Format("          {0}, ", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_MATERIAL_CONSUMO").Value))
                    Insert.Append(String.Format("          {0}, ", frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value))
                    ' A DBNull CD_TABELA becomes the SQL literal NULL. Otherwise the value is
                    ' inserted as it stands.
                    Insert.Append(String.Format("          {0}, ", IIf(IsDBNull(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_TABELA").Value), "NULL", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_TABELA").Value)))
                    Insert.Append(String.Format("          {0}, ", Variaveis.Codigo_Usuario))
                    ' The text is wrapped in single quotes, with inner quotes doubled so it stays
                    ' one SQL string. DBNull becomes NULL.
                    Insert.Append(String.Format("          {0}, ", IIf(IsDBNull(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("DS_REGRA_TABELA").Value), "NULL", String.Format("'{0}'", Convert.ToString(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("DS_REGRA_TABELA").Value).Replace("'", "''")))))
                    ' A decimal comma from the current culture's formatting is turned into a point
                    ' for SQL. For example, 2,5 becomes 2.5. VL_CUSTO below is handled the same
                    ' way.
                    Insert.Append(String.Format("          {0}, ", Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value.ToString.Replace(",", ".")))
                    Insert.Append(String.Format("          {0}, ", frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("VL_CUSTO").Value.ToString.Replace(",", ".")))
                    ' The flag is written as an integer, so True becomes 1 and False becomes 0.
                    Insert.Append(String.Format("          {0} ", Convert.ToInt32(frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("X_USADO_PRODUCAO").Value)))
                    Insert.Append("       ) ")

                    ConexaoBd.CnBanco.Execute(Insert.ToString)
                End If
            Next

            ' If every lot was left at zero, the caller's CD_ID row is not changed.
            If QuantidadeInserida > 0 Then
                ' QuantidadeItem comes from the caller's current row only, while the total label
                ' sums every caller row with the same item and material. A full or larger
                ' allocation deletes the caller's CD_ID row; otherwise that row keeps the
                ' remainder. For example, 10 minus 4 leaves 6.
                If QuantidadeItem - QuantidadeInserida <= 0 Then
                    ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_USUARIO = {0} AND CD_ID = {1}", Variaveis.Codigo_Usuario, frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ID").Value))
                Else
                    ConexaoBd.CnBanco.Execute(String.Format("UPDATE TMP_ORDEM_PRODUCAO_CONTROLE_LOTES SET NR_QUANTIDADE = {0} WHERE CD_USUARIO = {1} AND CD_ID = {2}", (QuantidadeItem - QuantidadeInserida).ToString.Replace(",", "."), Variaveis.Codigo_Usuario, frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ID").Value))
                End If
            End If

        Catch Ex As Exception
            GravacaoFalhou = True
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", Ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the lot rows for the transfer request's item and material with one row per lot that
    ''' has a positive quantity. Unlike the production path, nothing is done with a remainder. Each
    ''' inserted row also carries the lot, material and unit descriptions, taken from this grid and
    ''' the caller's current row.
    ''' </summary>
    Private Sub GerarLotesSolicitacaoTransferencia()

        Try

            Dim SQLConsulta As New System.Text.StringBuilder

            SQLConsulta.Append("DELETE FROM TMP_COMPRAS_SOLICITACAO_ITENS ")
            ' The request code is read from the caller form's CodigoSolicitacaoTransferencia, not
            ' from a grid cell.
            SQLConsulta.Append(String.Format("WHERE CD_SOLICITACAO = {0} ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.CodigoSolicitacaoTransferencia))
            SQLConsulta.Append(String.Format("  AND CD_ITEM = {0} ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_ITEM").Value))
            SQLConsulta.Append(String.Format("  AND CD_MATERIAL = {0} ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value))

            ConexaoBd.CnBanco.Execute(SQLConsulta.ToString)

            For i As Int32 = 0 To Me.dgv_Pesquisa.RowCount - 1

                If CDbl(Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value) > 0 Then

                    Dim Insert As New System.Text.StringBuilder

                    Insert.Append("INSERT INTO TMP_COMPRAS_SOLICITACAO_ITENS ( ")
                    Insert.Append("           CD_ITEM, ")
                    Insert.Append("           CD_LOTE, ")
                    Insert.Append("           CD_MATERIAL, ")
                    Insert.Append("           CD_SOLICITACAO, ")
                    Insert.Append("           DS_LOTE, ")
                    Insert.Append("           DS_MATERIAL, ")
                    Insert.Append("           DS_UNIDADE, ")
                    Insert.Append("           NR_QUANTIDADE ")
                    Insert.Append("       ) ")
                    Insert.Append("VALUES ( ")
                    Insert.Append(String.Format("          {0}, ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_ITEM").Value))
                    Insert.Append(String.Format("          {0}, ", Me.dgv_Pesquisa.Rows(i).Cells("CD_LOTE").Value))
                    Insert.Append(String.Format("          {0}, ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value))
                    Insert.Append(String.Format("          {0}, ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.CodigoSolicitacaoTransferencia))
                    ' Descriptions are inserted as quoted strings with single quotes doubled.
                    ' Convert.ToString turns DBNull into an empty string.
                    Insert.Append(String.Format("          '{0}', ", Convert.ToString(Me.dgv_Pesquisa.Rows(i).Cells("DS_LOTE").Value).Replace("'", "''")))
                    Insert.Append(String.Format("          '{0}', ", Convert.ToString(frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("DS_MATERIAL").Value).Replace("'", "''")))
                    Insert.Append(String.Format("          '{0}', ", Convert.ToString(frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("DS_UNIDADE").Value).Replace("'", "''")))
                    ' A decimal comma is swapped for a point so SQL reads the quantity as a
                    ' number.
                    Insert.Append(String.Format("          {0} ", Me.dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value.ToString.Replace(",", ".")))
                    Insert.Append("       ) ")

                    ConexaoBd.CnBanco.Execute(Insert.ToString)

                End If

            Next

        Catch Ex As Exception
            GravacaoFalhou = True
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", Ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds and runs the lot query for the current caller and binds the result to dgv_Pesquisa.
    ''' DoEvents lets the status text repaint before the query blocks. Loading_Fim and the "Pronto."
    ''' status run after the Try block, so they also run when the query fails.
    ''' </summary>
    Private Sub Pesquisar()

        frm_Principal.st_Status.Text = "Aguarde... " & "Pesquisando Dados."
        System.Windows.Forms.Application.DoEvents()
        Loading_Inicia(False)

        Try
            Dim dsPesquisa As New DataSet
            Dim NOME_TABELA_PESQUISA As String = "TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES"
            Dim SQLConsulta As New System.Text.StringBuilder

            ' These stay 0 if frm_Chamou matches neither caller. The query then filters on
            ' material 0.
            Dim CD_Item As Int64 = 0
            Dim CD_Material As Int64 = 0
            Dim CD_Item_Produzido As Int64 = 0

            If Variaveis.frm_Chamou.Equals("frm_Ordem_Producao_Controle_Lotes") Then
                CD_Item = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ITEM_CONSUMO").Value
                CD_Material = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_MATERIAL_CONSUMO").Value
                ' Only the production path needs the produced item, and only to narrow its join.
                CD_Item_Produzido = frm_Ordem_Producao_Controle_Lotes.dgv_Produtos_Consumir.CurrentRow.Cells("CD_ITEM_PRODUZIDO").Value
            ElseIf Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias_Controle_Lotes") Then
                CD_Item = frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_ITEM").Value
                CD_Material = frm_Compras_Solicitacao_Transferencias_Controle_Lotes.dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
            End If

            ' A lot's stock is the sum of its entries minus its exits. NR_QUANTIDADE is the
            ' previously saved allocation, or 0 when the lot has no temporary row.
            SQLConsulta.Append("SELECT SUM(ESTOQUE_LOTES.NR_ENTRADA - ESTOQUE_LOTES.NR_SAIDA) AS NR_ESTOQUE, ESTOQUE_LOTES.CD_LOTE, ")
            SQLConsulta.Append("       LOTES.DS_LOTE, COALESCE(ITENS.NR_QUANTIDADE, 0) AS NR_QUANTIDADE")
            SQLConsulta.Append("  FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES ESTOQUE_LOTES ")
            SQLConsulta.Append("  JOIN TBL_LOTES LOTES ")
            SQLConsulta.Append("    ON ESTOQUE_LOTES.CD_LOTE = LOTES.CD_LOTE ")

            If Variaveis.frm_Chamou.Equals("frm_Ordem_Producao_Controle_Lotes") Then
                SQLConsulta.Append("  LEFT JOIN TMP_ORDEM_PRODUCAO_CONTROLE_LOTES ITENS ")
                SQLConsulta.Append("   ON ESTOQUE_LOTES.CD_MATERIAL = ITENS.CD_MATERIAL_CONSUMO ")
                SQLConsulta.Append("   AND ESTOQUE_LOTES.CD_LOTE = ITENS.CD_LOTE ")
                ' The user and item filters sit in the ON clause of the LEFT JOIN, not in WHERE.
                ' This keeps lots with no saved allocation in the result; filtering in WHERE would
                ' drop them.
                SQLConsulta.Append(String.Format("  AND ITENS.CD_USUARIO = {0} ", Variaveis.Codigo_Usuario))
                SQLConsulta.Append(String.Format("  AND ITENS.CD_ITEM_CONSUMO = {0} ", CD_Item))
                SQLConsulta.Append(String.Format("  AND ITENS.CD_ITEM_PRODUZIDO = {0} ", CD_Item_Produzido))
            ElseIf Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias_Controle_Lotes") Then
                SQLConsulta.Append("  LEFT JOIN TMP_COMPRAS_SOLICITACAO_ITENS ITENS ")
                SQLConsulta.Append("    ON ESTOQUE_LOTES.CD_MATERIAL = ITENS.CD_MATERIAL ")
                SQLConsulta.Append("   AND ESTOQUE_LOTES.CD_LOTE = ITENS.CD_LOTE ")
                SQLConsulta.Append(String.Format("  AND ITENS.CD_SOLICITACAO = {0} ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.CodigoSolicitacaoTransferencia))
                SQLConsulta.Append(String.Format("  AND ITENS.CD_ITEM = {0} ", CD_Item))
            End If

            SQLConsulta.Append(String.Format("WHERE ESTOQUE_LOTES.CD_MATERIAL = {0} ", CD_Material))

            If Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias_Controle_Lotes") Then
                ' For transfers, stock is limited to the request's origin branch. The production
                ' path counts stock from all branches.
                SQLConsulta.Append(String.Format("  AND ESTOQUE_LOTES.CD_FILIAL = {0} ", frm_Compras_Solicitacao_Transferencias_Controle_Lotes.CodigoFilialOrigemSolicitacaoTransterencia))
            End If

            SQLConsulta.Append(" GROUP BY ESTOQUE_LOTES.CD_LOTE, ESTOQUE_LOTES.CD_MATERIAL, LOTES.DS_LOTE, ITENS.NR_QUANTIDADE ")
            ' Lots with a zero or negative balance are left out, so the user can only allocate
            ' from lots that have stock. The rows are ordered by lot code.
            SQLConsulta.Append("HAVING SUM(ESTOQUE_LOTES.NR_ENTRADA - ESTOQUE_LOTES.NR_SAIDA) > 0 ")
            SQLConsulta.Append(" ORDER BY ESTOQUE_LOTES.CD_LOTE ")

            ' Set_Data_Pesquisa fills dsPesquisa, and only its first table is bound below.
            Call Set_Data_Pesquisa(SQLConsulta.ToString, dsPesquisa, NOME_TABELA_PESQUISA, 0L)

            Dim bs As New BindingSource
            bs.DataSource = dsPesquisa
            bs.DataMember = dsPesquisa.Tables(0).TableName

            ' The grid columns NR_ESTOQUE, NR_QUANTIDADE, CD_LOTE and DS_LOTE come from the
            ' aliases in the SELECT. The other methods read cells by these names.
            Me.dgv_Pesquisa.DataSource = bs

            ' When no lot has stock, a message is shown and the grid stays empty, so the informed
            ' total is 0.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Lote com Estoque Disponível foi Localizado.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
            End If

        Catch Ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", Ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

        Call Loading_Fim(False)
        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    ''' <summary>
    ''' Checks the edited row's quantity against its lot balance. The caller sets the cell back to 0
    ''' when this returns False.
    ''' </summary>
    Private Function ValidarQuantidadeInformadaLote() As Boolean

        ' A cleared cell arrives as DBNull. It is set to 0 so the Double conversion below and the
        ' later sums work.
        If IsDBNull(Me.dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE").Value) Then
            Me.dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE").Value = 0
        End If

        Dim QuantidadeLote As Double = Me.dgv_Pesquisa.CurrentRow.Cells("NR_ESTOQUE").Value
        Dim QuantidadeInformada As Double = Me.dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE").Value

        ' Equal values are accepted. For example, with stock 5, entering 5 returns True and
        ' entering 6 returns False.
        If QuantidadeLote < QuantidadeInformada Then
            MsgBox("Quantidade Informada Superior a Disponível.", MsgBoxStyle.Exclamation)
            Return False
        Else
            Return True
        End If

    End Function

End Class
