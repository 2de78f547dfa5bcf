' Lets the user assign lots to the items of the document that opened this form (a budget, an order
' or a production order) and see the components each item consumes.
' CarregarConfiguracoesFormulario drives setup, and it must run CarregarParametrosPesquisa before
' any query, because NomeTabela, CampoCodigoLancamento and CodigoLancamento decide which table and
' key every later query uses. For the non-production callers, a per-user temporary table is filled
' with the technical-sheet components of every document item, and CarregarFichaTecnica then shows
' the rows for the grid's current item. AtualizarLoteItensProduzidos writes each grid row's lot
' back to the document table. Codes taken from the grid or the caller form pass through
' CodigoNumerico before they are put into SQL text, and text values have single quotes doubled.
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each grid row's lot into its document item, setting CD_LOTE and adding the lot
    ''' description to DS_OBS. A non-numeric code makes CodigoNumerico throw, so the Catch stops the
    ''' loop and the rows after it are left unchanged.
    ''' </summary>
    Private Sub AtualizarLoteItensProduzidos()

        Try

            Dim Mensagem As String = "Atualizando lotes Do lançamento."

            Funcoes.Atualizar_Menu_Status(Mensagem)

            Dim DS_LOTE As String = String.Empty
            Dim DS_OBS As String = String.Empty

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1 Step 1

                ' The document code is the same on every pass; it is read again only so that it is
                ' in the same parsed form as the row codes.
                Dim CodigoLancamentoItem As String = CodigoNumerico(CodigoLancamento)
                Dim CodigoMaterialItem As String = CodigoNumerico(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value)
                Dim CodigoItem As String = CodigoNumerico(dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)
                Dim CodigoLoteItem As String = CodigoNumerico(dgv_Pesquisa.Rows(i).Cells("CD_LOTE").Value)

                ' Reads the current observation so that the lot text can be merged into it instead
                ' of overwriting what the user typed.
                DS_OBS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_OBS", NomeTabela, CampoCodigoLancamento & "= " & CodigoLancamentoItem & " And CD_MATERIAL = " & CodigoMaterialItem & " And CD_ITEM = " & CodigoItem, "", "")

                ' Each branch builds a SET fragment, not a value, so the UPDATE below can either
                ' set a new text or let the server edit the stored text.
                If DS_OBS = "" Then

                    ' An empty observation becomes just "Lote: <description>", for example "Lote:
                    ' L-07".
                    DS_OBS = "DS_OBS = '" & "Lote: " & Replace(Convert.ToString(dgv_Pesquisa.Rows(i).Cells("DS_LOTE").Value), "'", "''") & "'"

                ElseIf DS_OBS.Contains("Lote:") = True Then

                    ' When a lot text already exists, the stored DS_LOTE is read so that only that
                    ' description inside DS_OBS is swapped on the server. For example, "Lote:
                    ' L-07" becomes "Lote: L-09" and any other observation text stays as it was.
                    DS_LOTE = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_LOTE", NomeTabela, CampoCodigoLancamento & "=" & CodigoLancamentoItem & " AND CD_MATERIAL = " & CodigoMaterialItem & " AND CD_ITEM = " & CodigoItem, "", "")
                    DS_OBS = "DS_OBS = REPLACE(DS_OBS, '" & Replace(DS_LOTE, "'", "''") & "', '" & Replace(Convert.ToString(dgv_Pesquisa.Rows(i).Cells("DS_LOTE").Value), "'", "''") & "')"

                Else

                    ' Any other observation gets the lot text added directly after it, with no
                    ' separator. "Cor azul" becomes "Cor azulLote: L-07".
                    DS_OBS = "DS_OBS = DS_OBS + " & "'" & "Lote: " & Replace(Convert.ToString(dgv_Pesquisa.Rows(i).Cells("DS_LOTE").Value), "'", "''") & "'"

                End If

                ' NomeTabela names a SEL_ object; swapping the prefix to TBL_ targets the table to
                ' update. The WHERE clause uses the same three keys as the lookups above.
                ConexaoBd.CnBanco.Execute("UPDATE dbo." & Replace(NomeTabela, "SEL_", "TBL_") & " SET CD_LOTE = " & CodigoLoteItem & ", " & DS_OBS & " WHERE " & "CD_MATERIAL = " & CodigoMaterialItem & " AND " & CampoCodigoLancamento & " = " & CodigoLancamentoItem & " AND CD_ITEM = " & CodigoItem)

            Next

            Mensagem = "Pronto."

            Funcoes.Atualizar_Menu_Status(Mensagem)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Turns a code into canonical integer text by trimming it, parsing it as a Long with only a
    ''' leading sign allowed, and printing it in invariant culture. " 0042 " gives "42" and "-3"
    ''' gives "-3". Empty, Nothing or DBNull (all empty after Convert.ToString), decimals, thousands
    ''' separators and values outside the Long range throw, so only an integer literal can reach the
    ''' SQL text.
    ''' </summary>
    Private Function CodigoNumerico(valor As Object) As String

        Return Long.Parse(Convert.ToString(valor).Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)

    End Function

    ''' <summary>
    ''' Looks up a lot's description by its code. On failure it shows a warning and also clears the
    ''' caller's code through ByRef, so the caller's field is reset together with the empty return
    ''' value.
    ''' </summary>
    Private Function BuscarLote(ByRef CodigoLote As String) As String

        Dim CodigoLoteNumerico As Long
        Dim DS_LOTE As String = ""

        ' A code that does not parse skips the query and leaves DS_LOTE empty, which takes it to
        ' the "lot not found" path below.
        If Long.TryParse(Convert.ToString(CodigoLote).Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, CodigoLoteNumerico) Then

            DS_LOTE = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT DS_LOTE FROM dbo.TBL_LOTES WHERE CD_LOTE = {0}", CodigoLoteNumerico.ToString(System.Globalization.CultureInfo.InvariantCulture)), "", False)

        End If

        ' Empty covers three cases: the code did not parse, no lot has that code, or the lot's
        ' description is empty.
        If String.IsNullOrEmpty(DS_LOTE) Then

            MsgBox("Lote inexistente. Verifique.", MsgBoxStyle.Exclamation)

            CodigoLote = ""
            Return ""

        Else

            Return DS_LOTE

        End If

    End Function

    ''' <summary>
    ''' Returns the total recorded consumption cost of one production order. It gives 0 when nothing
    ''' is recorded, and also when an error occurs, because the error is handled in the Catch and
    ''' the preset 0 is returned.
    ''' </summary>
    Private Function BuscarValorCustoTotalApontado(codigoOrdemProducao As Integer) As Decimal

        BuscarValorCustoTotalApontado = 0.00D

        Try

            Dim rst As New ADODB.Recordset
            Dim Sql As String

            With rst

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' SUM over no rows still returns one row holding NULL, so the IsDBNull test below, and
            ' not RecordCount, is what leaves the result at 0.
            Sql = "SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) AS VL_CUSTO " &
                  "FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " &
                  "WHERE (CD_ENTRADA = " & codigoOrdemProducao & ") "

            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Sql)

            Sql = String.Empty

            If rst.RecordCount > 0 AndAlso Not IsDBNull(rst.Fields("VL_CUSTO").Value) Then

                ' The field value is converted to Decimal when it is assigned to the function's
                ' return value.
                BuscarValorCustoTotalApontado = rst.Fields("VL_CUSTO").Value

            End If

            rst.Close()

            rst = Nothing

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Shows the components of the item in the grid's current row, read back through the SEL_TMP
    ''' view. It filters on the same user, produced-material and produced-item columns that
    ''' CarrecarTabelaProdutosConsumir writes. It does nothing when the grid is empty.
    ''' </summary>
    Private Sub CarregarFichaTecnica()

        Try

            If dgv_Pesquisa.RowCount <= 0 Then

                Exit Sub

            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica Do Material."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Sql As String = ""

            Sql = "(CD_MATERIAL_PRODUZIDO = " & CodigoNumerico(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ")"
            Sql += " AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
            Sql += String.Format(" AND (CD_ITEM_PRODUZIDO = {0})", CodigoNumerico(dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value))

            Dim BS_Apontado_Origem As New BindingSource

            Ds_Produtos_Consumidos = New DataSet
            Ds_Produtos_Consumidos.Clear()

            ' The constant '...' column supplies the btnPesquisarConsumir column the consumption
            ' grid expects, with "..." as its text.
            Procedures.Set_Data_Pesquisa("SELECT *, '...' AS btnPesquisarConsumir " &
                                         "FROM DBO.SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES " &
                                         "WHERE (" + Sql + ") " &
                                         "ORDER BY " +
                                         "CD_ITEM_CONSUMO",
                                         Ds_Produtos_Consumidos,
                                         "SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES",
                                         0)

            ' A new DataSet and BindingSource are made on every call, so a rebind replaces the
            ' earlier grid data instead of adding to it.
            BS_Apontado_Origem.DataSource = Ds_Produtos_Consumidos
            BS_Apontado_Origem.DataMember = Ds_Produtos_Consumidos.Tables(0).TableName
            dgv_Produtos_Consumir.DataSource = BS_Apontado_Origem

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub CarregarImagens()

        Try

            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            ' The index numbers refer to the main form's shared img_Menus list, so they must match
            ' that list's order.
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Setup runs in this order: layout, images, menu tips, saved settings, caller parameters,
    ''' temporary data, then the company flag. Parameters must come before the data load, which
    ''' reads NomeTabela and CodigoLancamento. Exceptions from CarregarParametrosPesquisa, which has
    ''' no Try of its own, are handled here.
    ''' </summary>
    Private Sub CarregarConfiguracoesFormulario()

        Try

            Alinha_Header()
            CarregarImagens()
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarParametrosPesquisa()

            ' A production-order caller is loaded by a different routine; every other caller uses
            ' the generic technical-sheet loader.
            If Variaveis.frm_Chamou = "frm_Ordem_Producao" Then

                CarrecarTabelaProdutosConsumirOrdemProducao()

            Else

                CarrecarTabelaProdutosConsumir()

            End If


            ' If the company row or its value is missing, the warehouse-control flag defaults to
            ' False.
            X_Usa_Controle_Almoxarifado = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_USA_CONTROLE_ALMOXARIFADO FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa), False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Maps the caller's name, stored in Variaveis.frm_Chamou, to the document table, key column,
    ''' quantity column and document code. The code is read from a control on the caller's open
    ''' form. Any caller name not matched here falls to the order branch and reads frm_Pedidos.
    ''' </summary>
    Private Sub CarregarParametrosPesquisa()

        If Variaveis.frm_Chamou = "Orcamentos" Then

            NomeTabela = "SEL_ORCAMENTOS_ITENS"
            CampoCodigoLancamento = "CD_ORCAMENTO"
            CampoQuantidade = "NR_QUANTIDADE"
            ' Budget and production-order callers copy none of the X_ flags, so those fields keep
            ' whatever values they already had.
            CodigoLancamento = My.Forms.frm_Orcamentos.txt_Codigo.Text

        ElseIf Variaveis.frm_Chamou = "frm_Ordem_Producao" Then

            NomeTabela = "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO"
            CampoCodigoLancamento = "CD_ENTRADA"
            CampoQuantidade = "NR_QUANTIDADE_PRODUZIDA"
            CodigoLancamento = My.Forms.frm_Ordem_Producao.lbl_Cod.Text

        Else

            NomeTabela = "SEL_PEDIDOS_ITENS"
            CampoCodigoLancamento = "CD_PEDIDO"
            CampoQuantidade = "NR_QUANTIDADE"

            If Variaveis.frm_Chamou = "PedidosRapido" Then

                CodigoLancamento = My.Forms.frm_Pedidos_Rapido.txt_Codigo.Text
                X_Finaliza_Ordem_Producao = My.Forms.frm_Pedidos_Rapido.X_Finaliza_Ordem_Producao
                X_Validar_Estoque_Consumo = My.Forms.frm_Pedidos_Rapido.X_Validar_Estoque_Consumo
                X_Gravar_OBS_Item_Ordem_Producao = My.Forms.frm_Pedidos_Rapido.X_Gravar_OBS_Item_Ordem_Producao
                ' X_Rapido is only ever set to True here, and X_Individual only in the other
                ' branch, so each flag shows which order form opened this one.
                X_Rapido = True

            Else

                CodigoLancamento = My.Forms.frm_Pedidos.txt_Codigo.Text
                X_Finaliza_Ordem_Producao = My.Forms.frm_Pedidos.X_Finaliza_Ordem_Producao
                X_Validar_Estoque_Consumo = My.Forms.frm_Pedidos.X_Validar_Estoque_Consumo
                X_Gravar_OBS_Item_Ordem_Producao = My.Forms.frm_Pedidos.X_Gravar_OBS_Item_Ordem_Producao
                X_Individual = My.Forms.frm_Pedidos.X_Individual

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds this user's rows in TMP_ORDEM_PRODUCAO_CONTROLE_LOTES. It makes one row for each
    ''' technical-sheet component of each document item, with its quantity scaled by the item's
    ''' quantity and its lot left at 0.
    ''' </summary>
    Private Sub CarrecarTabelaProdutosConsumir()

        Try

            Dim mensagem As String = "Gerando temporária com produtos consumidos."

            Funcoes.Atualizar_Menu_Status(mensagem)

            Dim Sql As String = String.Empty

            ' Clearing this user's earlier rows first means a reload does not duplicate
            ' components. Other users' rows are not touched.
            ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Dim CD_MATERIAL_ITEM As String = ""
            Dim NR_QUANTIDADE As String = ""
            Dim NR_QUANTIDADE_UTILIZADA As String = ""

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            Application.DoEvents()

            Dim rst_Principal As New ADODB.Recordset

            With rst_Principal

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' The quantity column is the literal NR_QUANTIDADE here, not CampoQuantidade; this
            ' matches the tables that reach this loader.
            Sql = String.Format("SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE FROM dbo.{0} WHERE {1} = {2}",
                                NomeTabela,
                                CampoCodigoLancamento,
                                CodigoNumerico(CodigoLancamento))

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Principal, Sql)

            Sql = String.Empty

            If rst_Principal.RecordCount > 0 Then

                Do Until rst_Principal.EOF

                    CD_MATERIAL_ITEM = rst_Principal.Fields("CD_MATERIAL").Value
                    NR_QUANTIDADE = rst_Principal.Fields("NR_QUANTIDADE").Value
                    Dim CD_ITEM As String = rst_Principal.Fields("CD_ITEM").Value

                    ' Items whose material code is not numeric are skipped, so they get no
                    ' component rows.
                    If IsNumeric(CD_MATERIAL_ITEM) Then

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                        Application.DoEvents()

                        Dim rst_Tabela As New ADODB.Recordset

                        With rst_Tabela

                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                        End With

                        Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & CD_MATERIAL_ITEM

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Tabela, Sql)

                        Sql = String.Empty

                        If rst_Tabela.RecordCount > 0 Then

                            rst_Tabela.MoveFirst()

                            Do Until rst_Tabela.EOF

                                ' A component with a non-numeric quantity counts as 1 per produced
                                ' unit.
                                NR_QUANTIDADE_UTILIZADA = IIf(IsNumeric(rst_Tabela.Fields("NR_QUANTIDADE").Value), rst_Tabela.Fields("NR_QUANTIDADE").Value, 1)

                                ' When the component has a consumption rule, the rule's result
                                ' replaces the stored quantity. The item quantity is passed to the
                                ' rule as well.
                                If Not IsDBNull(rst_Tabela.Fields("DS_REGRA_TABELA").Value) Then

                                    NR_QUANTIDADE_UTILIZADA = Funcoes.Get_Regra_Consumo_Sem_Tabela(rst_Tabela.Fields("CD_MATERIAL_FICHA_TECNICA").Value,
                                                                                                   rst_Tabela.Fields("DS_REGRA_TABELA").Value,
                                                                                                   NR_QUANTIDADE)

                                End If

                                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & rst_Tabela.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                Application.DoEvents()

                                ' The blank strings between column names only add whitespace to
                                ' the SQL. The quantity is the per-unit amount times the item
                                ' quantity, computed on strings with the current culture. With a
                                ' comma decimal separator, "0,5" × "3" gives 1.5, which prints as
                                ' "1,5" and is sent as 1.5 after the comma becomes a dot. VL_CUSTO
                                ' gets the same comma-to-dot change. Null table code, rule and
                                ' warehouse fields are written as SQL NULL.
                                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_ORDEM_PRODUCAO_CONTROLE_LOTES(" &
                                                          "CD_USUARIO," &
                                                          "          " &
                                                          " CD_ITEM_PRODUZIDO," &
                                                          "            " &
                                                          "CD_MATERIAL_PRODUZIDO," &
                                                          "      " &
                                                          "CD_ITEM_CONSUMO," &
                                                          "        " &
                                                          "CD_MATERIAL_CONSUMO," &
                                                          "         " &
                                                          "NR_QUANTIDADE," &
                                                          "              " &
                                                          "CD_LOTE," &
                                                          "        " &
                                                          "VL_CUSTO," &
                                                          "                    " &
                                                          " X_USADO_PRODUCAO," &
                                                          "          " &
                                                          "CD_TABELA," &
                                                          "          " &
                                                          "DS_REGRA_TABELA, CD_ALMOXARIFADO" &
                                                          ")" &
                                                          "VALUES" &
                                                          "               (" & Variaveis.Codigo_Usuario & ", " &
                                                          rst_Principal.Fields("CD_ITEM").Value & ", " &
                                                          rst_Principal.Fields("CD_MATERIAL").Value & ", " &
                                                          rst_Tabela.Fields("CD_ITEM").Value & ", " &
                                                          rst_Tabela.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                          Replace((NR_QUANTIDADE_UTILIZADA * NR_QUANTIDADE), ",", ".") & ", 0, " &
                                                          Replace(rst_Tabela.Fields("VL_CUSTO").Value, ",", ".") & ", " &
                                                          Convert.ToInt32(rst_Tabela.Fields("X_USADO_PRODUCAO").Value) & ", " &
                                                          IIf(IsDBNull(rst_Tabela.Fields("CD_TABELA").Value), "NULL", rst_Tabela.Fields("CD_TABELA").Value) & ", " &
                                                          IIf(IsDBNull(rst_Tabela.Fields("DS_REGRA_TABELA").Value), "NULL", "'" & Replace(Convert.ToString(rst_Tabela.Fields("DS_REGRA_TABELA").Value), "'", "''") & "'") & ", " &
                                                          IIf(IsDBNull(rst_Tabela.Fields("CD_ALMOXARIFADO").Value), "NULL", rst_Tabela.Fields("CD_ALMOXARIFADO").Value) &
                                                          ")")

                                rst_Tabela.MoveNext()

                            Loop

                        End If

                        ' Each item's technical-sheet recordset is closed before the next item
                        ' opens a new one.
                        rst_Tabela.Close()

                        rst_Tabela = Nothing

                    End If

                    rst_Principal.MoveNext()

                Loop

            Else

                CD_MATERIAL_ITEM = ""
                NR_QUANTIDADE = ""

            End If

            rst_Principal.Close()

            rst_Principal = Nothing

            mensagem = "Pronto."

            Funcoes.Atualizar_Menu_Status(mensagem)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
