' Runs the stock-screen searches for generic and aggregated items, lots, price-table items,
' purchase orders and payment-method index values. Each search builds a WHERE clause from the
' form's filter text boxes and loads one database view into its own dataset. Every search follows
' the same order: optional validation, a status message plus DoEvents, filter assembly anchored on
' CD_MATERIAL > 0, Loading_Inicia, clearing and filling the dataset through Set_Data_Pesquisa,
' rebinding the BindingSource and grid, Loading_Fim, and a final "Pronto." status. All searches
' share the filter text boxes, and the generic, aggregated and lot searches also share nav_Bar.
' Monta_Filtro_Lista turns semicolon-separated code lists into OR groups.
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    ' DATASETS
    ' BINDINGSOURCES
    ' VARIÁVEIS GLOBAIS


#Region " HISTÓRICO DE VENDAS "

    ''' <summary>
    ''' Builds an AND clause that matches Campo against any code in a semicolon-separated list. For
    ''' example, Campo "CD_MATERIAL" and Valores "10;020;x" give " AND (CD_MATERIAL = 10 OR
    ''' CD_MATERIAL = 20 OR CD_MATERIAL = NULL)". Callers skip this when the box is blank, so at
    ''' least one token always reaches the loop.
    ''' </summary>
    Private Function Monta_Filtro_Lista(ByVal Campo As String, ByVal Valores As String) As String
        Dim Codigos As New List(Of String)
        Dim Codigo As Long
        For Each Valor As String In Split(Valores, ";")
            ' Each token is parsed as a Long and written back from the parsed number, so leading
            ' zeros are dropped and only digits and a sign reach the SQL. A token that does not
            ' parse, including the empty one left by a trailing ";", becomes NULL, which under
            ' standard SQL comparison matches no row while keeping the OR group well formed.
            If Long.TryParse(Valor, Codigo) Then Codigos.Add(Codigo.ToString()) Else Codigos.Add("NULL")
        Next
        ' Join places " OR Campo = " between codes, and the first "Campo = " is written in front,
        ' so a single code yields just " AND (Campo = n)". The result starts with " AND" because
        ' callers append it to a clause that already has a first condition.
        Return " AND (" & Campo & " = " & Join(Codigos.ToArray(), " OR " & Campo & " = ") & ")"
    End Function

    ''' <summary>
    ''' Loads the generic-item stock rows for the product held in Cod_Produto_Generico into
    ''' Ds_Estoque_Generico and shows them in dgv_Genericos. If that code is not numeric, the method
    ''' returns silently, without a message and without touching the grid.
    ''' </summary>
    Private Sub Get_Estoque_Generico()
        Try
            ' CONSISTE OS CAMPOS ANTES DE OBTER OS DADOS.
            If Not IsNumeric(Cod_Produto_Generico) Then Exit Sub

            '---------------------------------------------
            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            '---------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            ' Lets the status bar repaint before the blocking query starts. Without it, the
            ' "Aguarde" text would not appear until the search had finished.
            Application.DoEvents()
            '---------------------------------------------
            ' MONTA STRING COM OS PARÂMETROS P/ CONSULTA.
            '---------------------------------------------
            Dim VarComando_Generico As String = "(CD_MATERIAL > 0)"
            ' The CD_MATERIAL > 0 anchor lets every later filter start with " AND" no matter which
            ' filters are present. The product code is added to the query string unquoted, so it
            ' relies on the IsNumeric check above.
            VarComando_Generico += " AND (CD_MATERIAL = " & Cod_Produto_Generico & ")"

            ' Numeric filters apply only when their box passes IsNumeric, so a blank or
            ' non-numeric box simply widens the search instead of raising an error.
            If IsNumeric(txt_Empresa.Text) Then _
                    VarComando_Generico += " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            If IsNumeric(txt_Filial.Text) Then _
                    VarComando_Generico += " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            If IsNumeric(txt_Grupo.Text) Then _
                    VarComando_Generico += " AND (CD_GRUPO =" & txt_Grupo.Text & ")"
            If IsNumeric(txt_SubGrupo.Text) Then _
                    VarComando_Generico += " AND (CD_SUBGRUPO =" & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Marca.Text) Then _
                    VarComando_Generico += " AND (CD_MARCA =" & txt_Marca.Text & ")"

            ' Text filters use LIKE with % on both sides for substring matching. Doubling each
            ' single quote keeps input such as an apostrophe inside the quoted literal.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                    VarComando_Generico += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"

            If Trim(txt_Cor.Text) <> "" Then _
                    VarComando_Generico += " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"

            If Trim(txt_Tamanho.Text) <> "" Then _
                    VarComando_Generico += " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"

            ' OBTÉM FILTRO DE FILIAL HABILITADA.
            VarComando_Generico += Funcoes.ObterFiltroFilial("CD_FILIAL")
            '-----------------------------------------------------------------------------------------------
            ' PREENCHE O DATASET.
            '-----------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            ' Clearing first keeps rows from the previous search from staying in the dataset that
            ' the grid is bound to.
            Ds_Estoque_Generico.Clear()
            ' The view name is also passed as the table name, and the dataset is then bound by its
            ' first table.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO" &
                                   " WHERE (" & VarComando_Generico & ")",
                                    Ds_Estoque_Generico, "SEL_CONSULTA_ESTOQUE_KARDEX_GENERICO", 0)
            ' ATUALIZA O BINDING SOURCE
            Bs_Estoque_Generico.DataSource = Ds_Estoque_Generico
            ' Tables(0) assumes the fill produced at least one table. If it did not, the exception
            ' is routed to Trata_Erros.
            Bs_Estoque_Generico.DataMember = Ds_Estoque_Generico.Tables(0).TableName

            ' DEFINE A CONSULTA DO NAVIGATOR
            nav_Bar.BindingSource = Bs_Estoque_Generico

            '' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_Genericos.DataSource = Bs_Estoque_Generico

            ' Loading_Fim closes the Loading_Inicia call made before the fill, so these two calls
            ' must stay paired around the query.
            Call Loading_Fim(False)
            ' Clears the local filter string once the query has run.
            VarComando_Generico = String.Empty

            ' Puts the status bar back after the "Aguarde" message set at the start.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The reported text adds the running method's name through reflection, so the error
            ' message identifies which search failed. The form's Name identifies the screen.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Get_Estoque_Generico, but it uses Cod_Produto_Agregado, the aggregated-item
    ''' view, Ds_Estoque_Agregado and dgv_Agregados. It also returns silently when the code is not
    ''' numeric.
    ''' </summary>
    Private Sub Get_Estoque_Agregados()
        Try
            ' CONSISTE OS CAMPOS ANTES DE OBTER OS DADOS.
            If Not IsNumeric(Cod_Produto_Agregado) Then Exit Sub

            '---------------------------------------------
            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            '---------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            ' Repaints the status text before the query blocks the UI thread.
            Application.DoEvents()
            '---------------------------------------------
            ' MONTA STRING COM OS PARÂMETROS P/ CONSULTA.
            '---------------------------------------------
            Dim VarComando_Agregado As String = "(CD_MATERIAL > 0)"
            ' The anchor condition plus the required product code. Later optional filters append "
            ' AND" clauses to it.
            VarComando_Agregado += " AND (CD_MATERIAL = " & Cod_Produto_Agregado & ")"

            ' Optional numeric filters; a box that fails IsNumeric adds nothing.
            If IsNumeric(txt_Empresa.Text) Then _
                VarComando_Agregado += " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            If IsNumeric(txt_Filial.Text) Then _
                VarComando_Agregado += " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            If IsNumeric(txt_Grupo.Text) Then _
                VarComando_Agregado += " AND (CD_GRUPO =" & txt_Grupo.Text & ")"
            If IsNumeric(txt_SubGrupo.Text) Then _
                VarComando_Agregado += " AND (CD_SUBGRUPO =" & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Marca.Text) Then _
                VarComando_Agregado += " AND (CD_MARCA =" & txt_Marca.Text & ")"

            ' Substring filters with single quotes doubled so the input stays inside the LIKE
            ' literal.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                VarComando_Agregado += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"

            If Trim(txt_Cor.Text) <> "" Then _
                VarComando_Agregado += " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"

            If Trim(txt_Tamanho.Text) <> "" Then _
                VarComando_Agregado += " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"

            ' OBTÉM FILTRO DE FILIAL HABILITADA.
            VarComando_Agregado += Funcoes.ObterFiltroFilial("CD_FILIAL")
            '-----------------------------------------------------------------------------------------------
            ' PREENCHE O DATASET.
            '-----------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            ' Empties the dataset so only this search's rows are bound afterwards.
            Ds_Estoque_Agregado.Clear()
            ' Fills from the aggregated view, which has the same filter columns as the generic
            ' one.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO" &
                                   " WHERE (" & VarComando_Agregado & ")",
                                    Ds_Estoque_Agregado, "SEL_CONSULTA_ESTOQUE_KARDEX_AGREGADO", 0)
            ' ATUALIZA O BINDING SOURCE
            Bs_Estoque_Agregado.DataSource = Ds_Estoque_Agregado
            ' Binding takes the first table of the filled dataset. Rebinding nav_Bar below hands
            ' the shared navigator to this grid.
            Bs_Estoque_Agregado.DataMember = Ds_Estoque_Agregado.Tables(0).TableName

            ' DEFINE A CONSULTA DO NAVIGATOR
            nav_Bar.BindingSource = Bs_Estoque_Agregado

            '' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_Agregados.DataSource = Bs_Estoque_Agregado

            ' Closes the loading indicator opened before the fill.
            Call Loading_Fim(False)
            VarComando_Agregado = String.Empty

            ' Resets the status bar after the search.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Reports the failure along with this method's name and the form's Name.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads lot-level stock for a single product typed in txt_Produto. Unlike the two searches
    ''' above, it validates input through the shared ErrorProvider, does not append the filial
    ''' filter from Funcoes, and returns focus to the product box afterwards.
    ''' </summary>
    Private Sub Get_Estoque_Lotes()
        '------------------------------------------------------------------------------
        Try
            ' CONSISTE OS CAMPOS ANTES DE OBTER OS DADOS.
            If Not IsNumeric(txt_Produto.Text) Then _
                    Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Produto, "Código do Produto é Obrigatório.",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' VERIFICA SE EXISTE ALGUM CAMPO C/ PROVIDER NÃO VÁLIDO. SE EXISTIR, DÁ MSG E SAI FORA...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Verifica_ErrorProvider checks the whole form, so an error flagged earlier on any
                ' control blocks this search too, not just the product check above.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                        MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Moves focus to the control in error so the user can correct it before trying
                ' again.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                ' Nothing is queried or rebound when validation fails, so the grid keeps its
                ' previous rows.
                Exit Sub
            Else
                ' CONTROLA SE O FORMULÁRIO FOI "CHAMADO" DE OUTRO FORMULÁRIO OU NÃO.
                If frm_Chamou = "" Then frm_Chamou = frm_Nome
            End If
            '---------------------------------------------
            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            '---------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            ' Repaints the status bar before the query runs.
            Application.DoEvents()
            '---------------------------------------------
            ' MONTA STRING COM OS PARÂMETROS P/ CONSULTA.
            '---------------------------------------------
            Dim VarComando As String
            ' The anchor condition. Here the product filter is optional in the string, but
            ' validation above has already required it.
            VarComando = "(CD_MATERIAL > 0)"
            ' Each numeric box filters only when IsNumeric accepts it.
            If IsNumeric(txt_Empresa.Text) Then _
                VarComando += " AND (CD_EMPRESA =" & txt_Empresa.Text & ")"
            If IsNumeric(txt_Filial.Text) Then _
                VarComando += " AND (CD_FILIAL =" & txt_Filial.Text & ")"
            ' Accepts one numeric code only. A ";" list here would fail IsNumeric and be caught by
            ' validation, unlike in the price and order searches.
            If IsNumeric(txt_Produto.Text) Then _
                VarComando += " AND (CD_MATERIAL =" & txt_Produto.Text & ")"
            If IsNumeric(txt_Grupo.Text) Then _
                VarComando += " AND (CD_GRUPO =" & txt_Grupo.Text & ")"
            If IsNumeric(txt_SubGrupo.Text) Then _
                VarComando += " AND (CD_SUBGRUPO =" & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Marca.Text) Then _
                VarComando += " AND (CD_MARCA =" & txt_Marca.Text & ")"
            ' Substring filters on description, colour and size, with single quotes doubled.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                VarComando += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            If Trim(txt_Cor.Text) <> "" Then _
                VarComando += " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"
            If Trim(txt_Tamanho.Text) <> "" Then _
                VarComando += " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"
            '-----------------------------------------------------------------------------------------------
            ' PREENCHE O DATASET.
            '-----------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            ' Drops earlier lot rows before refilling.
            Ds_Estoque_Lotes.Clear()
            ' Fills from the lot view using the assembled filter.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES WHERE (" & VarComando & ")",
                                    Ds_Estoque_Lotes, "SEL_CONSULTA_ESTOQUE_KARDEX_LOTES", 0)
            ' ATUALIZA O BINDING SOURCE
            Bs_Estoque_Lotes.DataSource = Ds_Estoque_Lotes
            ' Binds by the first table. Pointing nav_Bar at Bs_Estoque_Lotes moves the shared
            ' navigator to the lot grid.
            Bs_Estoque_Lotes.DataMember = Ds_Estoque_Lotes.Tables(0).TableName
            ' DEFINE A CONSULTA DO NAVIGATOR
            nav_Bar.BindingSource = Bs_Estoque_Lotes
            ' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_Lotes.DataSource = Bs_Estoque_Lotes
            ' Ends the loading indicator started before the fill.
            Call Loading_Fim(False)
            ' Clears the local filter string.
            VarComando = String.Empty
            ' Restores the status bar text.
            frm_Principal.st_Status.Text = "Pronto."
            ' Focus goes back only when the box is enabled, because calling Focus on a disabled
            ' control has no effect.
            If txt_Produto.Enabled Then txt_Produto.Focus()
        Catch Ex As Exception
            ' Reports errors with this method's name attached.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
        '------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Loads price-table items for the current filters into dgv_Tabela_Preco, ordered by CD_ITEM.
    ''' It runs without the ErrorProvider check, and it leaves nav_Bar bound to whichever grid had
    ''' it before.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        '------------------------------------------------------------------------------
        Try
            '----------------------------------------------
            ' VARIÁVEIS LOCAIS.
            '----------------------------------------------
            Dim VarComando, VarOrdem As String

            ' Blank start; the next line sets the anchor condition.
            VarComando = ""

            ' The anchor lets every optional filter below begin with " AND".
            VarComando = "(CD_MATERIAL > 0)"

            ' Company and branch filters apply only to numeric input.
            If IsNumeric(txt_Empresa.Text) Then _
                VarComando += " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"

            If IsNumeric(txt_Filial.Text) Then _
                VarComando += " AND (CD_FILIAL = " & txt_Filial.Text & ")"

            ' The product box may hold several codes separated by ";". For example, "5;7" adds "
            ' AND (CD_MATERIAL = 5 OR CD_MATERIAL = 7)".
            If Trim(txt_Produto.Text) <> "" Then _
                VarComando += Monta_Filtro_Lista("CD_MATERIAL", txt_Produto.Text)

            ' Group, subgroup and brand accept a single numeric code here, unlike in the order and
            ' index searches.
            If IsNumeric(txt_Grupo.Text) Then _
                VarComando += " AND (CD_GRUPO =" & txt_Grupo.Text & ")"

            If IsNumeric(txt_SubGrupo.Text) Then _
                VarComando += " AND (CD_SUBGRUPO =" & txt_SubGrupo.Text & ")"

            If IsNumeric(txt_Marca.Text) Then _
                VarComando += " AND (CD_MARCA =" & txt_Marca.Text & ")"

            ' Substring match on description. Colour and size are not filtered in this search.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                VarComando += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"

            ' Builds the full query before the status update, and ORDER BY CD_ITEM gives the grid
            ' a stable row order.
            VarOrdem = "SELECT * FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE (" & VarComando & ") ORDER BY CD_ITEM"

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Repaints the status bar before the blocking fill.
            Application.DoEvents()
            ' CHAMA A ROTINA DE ATIVAÇÃO DA BARRA DE PROGRESSO.
            Call Loading_Inicia(False)
            ' Clears the previous price rows so they are not bound again.
            Ds_Pesquisa_Tabela_Preco.Clear()
            ' The table name passed here is the one looked up by name just below.
            Call Set_Data_Pesquisa(VarOrdem, Ds_Pesquisa_Tabela_Preco, "SEL_TABELA_PRECOS_ITENS", 0)

            ' ATUALIZA O BINDING SOURCE
            Bs_Pesquisa_Tabela_Preco.DataSource = Ds_Pesquisa_Tabela_Preco
            ' Binds by table name instead of by index, so the fill must produce a table named
            ' SEL_TABELA_PRECOS_ITENS.
            Bs_Pesquisa_Tabela_Preco.DataMember = Ds_Pesquisa_Tabela_Preco.Tables("SEL_TABELA_PRECOS_ITENS").TableName

            '' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_Tabela_Preco.DataSource = Bs_Pesquisa_Tabela_Preco

            ' DESATIVA A BARRA DE PROGRESSO PRINCIPAL.
            Call Loading_Fim(False)

            ' Clears the locals after the query.
            VarComando = String.Empty
            ' Clears the locals after the query.
            VarOrdem = String.Empty

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Reports errors with this method's name attached.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
        '------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Loads purchase-order rows for the current filters into dgv_OrdensDeCompra. Every code filter
    ''' here accepts ";" lists, and company and branch are not filtered.
    ''' </summary>
    Private Sub Get_Ordens_Compra()
        '------------------------------------------------------------------------------
        Try
            ' VERIFICA SE EXISTE ALGUM CAMPO C/ PROVIDER NÃO VÁLIDO. SE EXISTIR, DÁ MSG E SAI FORA...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Stops the search while any control on the form still has an ErrorProvider
                ' message.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Focuses the control in error; nothing is queried.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                ' Exits before any query runs, so the grid keeps its previous rows.
                Exit Sub
            End If
            '----------------------------------------------
            ' VARIÁVEIS LOCAIS.
            '----------------------------------------------
            Dim VarComando, VarOrdem As String

            ' Blank start; the next line sets the anchor condition.
            VarComando = ""

            ' The anchor lets each list filter below append its own " AND (...)" group.
            VarComando = "(CD_MATERIAL > 0)"

            ' Product codes may be a ";" list, for example "3;4".
            If Trim(txt_Produto.Text) <> "" Then _
                VarComando += Monta_Filtro_Lista("CD_MATERIAL", txt_Produto.Text)

            ' Payment-method codes, also taken as a ";" list.
            If Trim(txt_FrPagto.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)

            ' Group, subgroup and brand go through Monta_Filtro_Lista. A blank box adds nothing,
            ' and a non-numeric entry becomes "= NULL", which matches no row.
            If Trim(txt_Grupo.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_GRUPO", txt_Grupo.Text)

            If Trim(txt_SubGrupo.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_SUBGRUPO", txt_SubGrupo.Text)

            If Trim(txt_Marca.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_MARCA", txt_Marca.Text)

            ' Substring match on description with single quotes doubled.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                    VarComando += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"

            ' The view is queried without ORDER BY, so row order comes from the database.
            VarOrdem = "SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_ABA_ORDEM_COMPRA WHERE (" & VarComando & ")"

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Repaints the status bar before the blocking fill.
            Application.DoEvents()
            ' CHAMA A ROTINA DE ATIVAÇÃO DA BARRA DE PROGRESSO.
            Call Loading_Inicia(False)
            ' Clears the previous order rows before the fill.
            Ds_OrdensdeCompra.Clear()
            ' The table name given here is the one looked up by name for binding below.
            Call Set_Data_Pesquisa(VarOrdem, Ds_OrdensdeCompra, "SEL_CONSULTA_ESTOQUE_ABA_ORDEM_COMPRA", 0)

            ' ATUALIZA O BINDING SOURCE
            Bs_OrdensdeCompra.DataSource = Ds_OrdensdeCompra
            ' Binds by that table name, so the fill must create it.
            Bs_OrdensdeCompra.DataMember = Ds_OrdensdeCompra.Tables("SEL_CONSULTA_ESTOQUE_ABA_ORDEM_COMPRA").TableName

            ' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_OrdensDeCompra.AutoGenerateColumns = False
            ' AutoGenerateColumns is turned off before the DataSource is set, because the grid
            ' generates columns when the source is assigned. This way the grid keeps its own
            ' column set.
            dgv_OrdensDeCompra.DataSource = Bs_OrdensdeCompra

            ' DESATIVA A BARRA DE PROGRESSO PRINCIPAL.
            Call Loading_Fim(False)

            ' Clears the locals once the query has run.
            VarComando = String.Empty
            ' Clears the locals once the query has run.
            VarOrdem = String.Empty

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Reports errors with this method's name attached.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
        '------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Loads the material values by payment-method index into dgv_VlVenda_Indice_Pagamento. It uses
    ''' the same validation and the same list-based filters as Get_Ordens_Compra, against a
    ''' different view.
    ''' </summary>
    Private Sub Get_Valor_Indice_Forma_Pagamento()
        '------------------------------------------------------------------------------
        Try
            ' VERIFICA SE EXISTE ALGUM CAMPO C/ PROVIDER NÃO VÁLIDO. SE EXISTIR, DÁ MSG E SAI FORA...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Blocks the search while any ErrorProvider message is pending on the form.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Focuses the control in error; nothing is queried.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                ' Leaves before any query runs, so the grid is not changed.
                Exit Sub
            End If
            '----------------------------------------------
            ' VARIÁVEIS LOCAIS.
            '----------------------------------------------
            Dim VarComando, VarOrdem As String

            ' Blank start; the next line sets the anchor condition.
            VarComando = ""

            ' The anchor condition that later " AND" groups extend.
            VarComando = "(CD_MATERIAL > 0)"

            ' Product and payment-method boxes accept ";" lists, for example "1;2" gives
            ' "(CD_FORMA_PAGAMENTO = 1 OR CD_FORMA_PAGAMENTO = 2)".
            If Trim(txt_Produto.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_MATERIAL", txt_Produto.Text)

            ' Payment-method filter, built the same way from a ";" list.
            If Trim(txt_FrPagto.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)

            ' Group, subgroup and brand lists, built the same way. A non-numeric token becomes
            ' NULL.
            If Trim(txt_Grupo.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_GRUPO", txt_Grupo.Text)

            ' Subgroup codes as a ";" list.
            If Trim(txt_SubGrupo.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_SUBGRUPO", txt_SubGrupo.Text)

            ' Brand codes as a ";" list.
            If Trim(txt_Marca.Text) <> "" Then _
                    VarComando += Monta_Filtro_Lista("CD_MARCA", txt_Marca.Text)

            ' Substring match on description with single quotes doubled.
            If Trim(txt_Nome_Produto.Text) <> "" Then _
                    VarComando += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"

            ' Query against the index view; no ORDER BY is given.
            VarOrdem = "SELECT * FROM DBO.SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE (" & VarComando & ")"

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Repaints the status bar before the fill.
            Application.DoEvents()
            ' CHAMA A ROTINA DE ATIVAÇÃO DA BARRA DE PROGRESSO.
            Call Loading_Inicia(False)
            ' Clears previous index rows before the fill.
            Ds_VlVenda_Indice_FrPagto.Clear()
            ' The table name passed here must match the one looked up for binding.
            Call Set_Data_Pesquisa(VarOrdem, Ds_VlVenda_Indice_FrPagto,
                                   "SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO", 0)

            ' ATUALIZA O BINDING SOURCE
            Bs_VlVenda_Indice_FrPagto.DataSource = Ds_VlVenda_Indice_FrPagto
            ' Binds by table name, so a fill that creates a different name raises an exception,
            ' which is routed to Trata_Erros.
            Bs_VlVenda_Indice_FrPagto.DataMember = Ds_VlVenda_Indice_FrPagto.Tables(
                "SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO").TableName

            ' ASSOCIA OS DADOS AO GRID INTERNO DE PESQUISA.
            dgv_VlVenda_Indice_Pagamento.DataSource = Bs_VlVenda_Indice_FrPagto

            ' DESATIVA A BARRA DE PROGRESSO PRINCIPAL.
            Call Loading_Fim(False)

            ' Clears the locals after the query.
            VarComando = String.Empty
            ' Clears the locals after the query.
            VarOrdem = String.Empty

            ' CONTROLA A BARRA DE PROGRESSO PRINCIPAL.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Reports errors with this method's name attached.
            Call Trata_Erros(Ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                         Name, Nothing)
        End Try
        '------------------------------------------------------------------------------
    End Sub

#End Region

End Class
