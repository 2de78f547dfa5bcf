' Searches issued notes and returns the chosen note to whichever form opened the search. Pesquisar
' builds a SQL filter from several inputs: the user's company and branch scope, the caller named
' in the shared frm_Chamou, the period shown on the main form, and the field and match method
' picked in the combos. It runs the query through Set_Data_Pesquisa and binds the result to the
' main grid. Pesquisar_Itens and Pesquisar_Parcelas then fill the detail tabs for the current row.
' Selecionar and Multi_Selecao copy the chosen CD_NOTA, or a list of them, into shared variables
' or the caller's controls, then close the form. FormClosed clears frm_Chamou and frm_Nome, and
' X_Pesquisou holds back item reloads while a search is still binding.
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios

Public Class frm_PesqOutras_Notas
    ''' <summary>
    ''' Appended unchanged to the filter when the caller is frm_Importar_Lancamentos and the value
    ''' is non-empty, so it must carry its own leading connector, such as " AND (...)".
    ''' </summary>
    Dim Filtro_Importacao As String

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a SQL string literal; for example, D'AGUA
    ''' becomes D''AGUA.
    ''' </summary>
    Private Function Texto_Sql(ByVal Texto As String) As String
        Return Texto.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Trims the text, parses it as a Long and writes it back as text, so " 00042 " becomes "42".
    ''' Non-numeric or empty text throws FormatException and values beyond Long throw
    ''' OverflowException; either way the caller's Catch reports it and no query runs.
    ''' </summary>
    Private Function Numero_Sql(ByVal Texto As String) As String
        Return Long.Parse(Trim(Texto)).ToString()
    End Function

    ''' <summary>
    ''' Takes each button image by a fixed index into the main form's shared image list, so these
    ''' indexes depend on that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Seta Imagens dos Botões 
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the WHERE clause step by step as an AND chain that starts from "(CD_NOTA &gt; 0)",
    ''' runs it against SEL_NOTAS_EMITIDAS, binds the result, then refreshes the detail tab that is
    ''' currently visible.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim X As String
            Dim Y As String
            Dim XFiltro As String
            Dim ds As DataSet = New DataSet
            Dim bd As BindingSource = New BindingSource
            '
            If frm_Chamou = "" Then
                ' When no caller was recorded, the form's own name is used, so the caller-specific
                ' Select Case below still has a value to compare.
                frm_Chamou = frm_Nome
            End If
            '
            If Get_Texto_Pesquisa(txt_Texto, True) = False Then Exit Sub
            '
            XFiltro = "(CD_NOTA > 0)"
            '
            If Codigo_Usuario <> 0 Then
                ' The user's scope is applied only when a user code is set; with a code of zero,
                ' notes from every company and branch are listed.
                Dim usuarioRepositorio As IUsuarioRepositorio = New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

                Dim usuario As Usuario = usuarioRepositorio.ObterUsuario(Integer.Parse(Codigo_Usuario))
                ' Administrators see every branch of the current company; other users are also
                ' limited to the current branch. For a non-admin with branch 3 and company 1, this
                ' gives "(CD_NOTA > 0)  AND (CD_FILIAL = 3) AND (CD_EMPRESA = 1)". The extra
                ' spaces do not matter to SQL.
                XFiltro = XFiltro & $" {If(usuario.Administrador, "", $"AND (CD_FILIAL = {Codigo_Filial})")} AND (CD_EMPRESA = {Codigo_Empresa})"
            End If
            '
            Select Case frm_Chamou
                Case "frm_Importar_Lancamentos"
                    ' When opened from the import form, only notes of the entity typed in that
                    ' form's client box are listed; an empty or non-numeric box makes Numero_Sql
                    ' throw and the search stops.
                    XFiltro = XFiltro & " AND (CD_ENTIDADE = " & Numero_Sql(frm_Importar_Lancamentos.txt_Cliente.Text) & ")"
                    '
                    If Filtro_Importacao <> "" Then
                        XFiltro = XFiltro & Filtro_Importacao
                    End If
                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    ' The freight-document caller lists only notes with status 2, the status that
                    ' CellFormatting shows as authorised.
                    XFiltro = XFiltro & " AND (CD_STATUS = 2)"
            End Select
            '
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                ' The main form's period text holds the start date in characters 1 to 10 and the
                ' end date from character 14 on. The range is added only when both parts parse as
                ' dates. They are sent as yyyy-MM-dd with CONVERT style 102, so the server reads
                ' them the same whatever the client locale is.
                XFiltro = XFiltro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If
            '
            If Trim(txt_Texto.Text) <> "" Then
                ' These indexes must follow the item order of cmb_Campos; the same numbering
                ' drives txt_Texto_KeyPress, txt_Texto_GotFocus and
                ' cmb_Campos_SelectedIndexChanged, so reordering the combo means updating all
                ' four.
                Select Case cmb_Campos.SelectedIndex
                    Case 0 'Código do Lançamento
                        ' Numeric fields are matched exactly through Numero_Sql, so typing "007"
                        ' searches for 7.
                        XFiltro = XFiltro & " AND (CD_NOTA =" & Numero_Sql(txt_Texto.Text) & ")"
                    Case 1 'Número do Documento
                        XFiltro = XFiltro & " AND (NR_DOCUMENTO = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 2 'Nome Entidade
                        If cmb_Metodo.SelectedIndex = 0 Then
                            ' Method 0 means "starts with" (text%); any other method means
                            ' "contains" (%text%). The same rule is repeated for every text field
                            ' below.
                            XFiltro = XFiltro & " AND (DS_ENTIDADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            XFiltro = XFiltro & " AND (DS_ENTIDADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If
                    Case 3 'Data de Emissão 
                        ' Format_Data checks and normalises the typed date; if it fails, the sub
                        ' exits before any query runs and the grid keeps its previous rows.
                        If Format_Data(txt_Texto, txt_Texto.Text) = False Then Exit Sub
                        XFiltro = XFiltro & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    Case 4 'Status
                        XFiltro = XFiltro & " AND (CD_STATUS = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 5 'Ticket Pesagem
                        XFiltro = XFiltro & " AND (CD_CEREAIS = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 6 'Código Entidade
                        XFiltro = XFiltro & " AND (CD_ENTIDADE = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 7 'Complemento
                        If cmb_Metodo.SelectedIndex = 0 Then
                            XFiltro = XFiltro & " AND (DS_OBS Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            XFiltro = XFiltro & " AND (DS_OBS Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If
                    Case 8 'Tipo Documento 
                        If cmb_Metodo.SelectedIndex = 0 Then
                            XFiltro = XFiltro & " AND (DS_TIPODOCUMENTO Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            XFiltro = XFiltro & " AND (DS_TIPODOCUMENTO Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If
                    Case 9 'Cidade 
                        If cmb_Metodo.SelectedIndex = 0 Then
                            XFiltro = XFiltro & " AND (DS_CIDADE_ENTIDADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            XFiltro = XFiltro & " AND (DS_CIDADE_ENTIDADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If
                    Case 10 'Cnpj Entidade 
                        ' The CNPJ matches in either of two ways: the stored value compared to the
                        ' typed text with LIKE, or the stored value passed through the database's
                        ' LIMPAR_CNPJ_ALFANUMERICO function and compared for equality. A number
                        ' typed with or without punctuation can therefore find the same row.
                        XFiltro = XFiltro & " AND ((NR_CPFCNPJ_ENTIDADE Like '" & Texto_Sql(txt_Texto.Text) & "') OR (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_ENTIDADE) = '" & Texto_Sql(txt_Texto.Text) & "'))"
                    Case 11 'Serie
                        XFiltro = XFiltro & " AND (CD_SERIE_NF = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 12 'Serie Danfe
                        XFiltro = XFiltro & " AND (NR_SERIE_DANFE = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 13 'Código Pedido
                        XFiltro = XFiltro & " AND (CD_PEDIDO = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 14 'Codigo Orçamento
                        XFiltro = XFiltro & " AND (CD_ORCAMENTO = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 15 'Nota Fiscal Produtor
                        XFiltro = XFiltro & " AND (NR_NFP = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 16 'Número Receita
                        XFiltro = XFiltro & " AND (NR_RECEITA = " & Numero_Sql(txt_Texto.Text) & ")"
                    Case 17 'Nome Fantasia Entidade
                        If cmb_Metodo.SelectedIndex = 0 Then
                            XFiltro = XFiltro & " AND (DS_FANTASIA_ENTIDADE Like '" & Texto_Sql(txt_Texto.Text) & "%')"
                        Else
                            XFiltro = XFiltro & " AND (DS_FANTASIA_ENTIDADE Like '%" & Texto_Sql(txt_Texto.Text) & "%')"
                        End If
                End Select
            End If
            'Chama Método que filtra Caracteres
            If cmb_Metodo.SelectedIndex = 1 Then
                ' This runs whenever method index 1 is selected, even for numeric fields where
                ' cmb_Metodo is disabled, because disabling the combo does not reset its
                ' SelectedIndex.
                XFiltro = Monta_Filtro_Like(XFiltro, txt_Texto)
            End If
            '
            'Chama Método que Filtra Dados Especiais na Li
            XFiltro = Filtro_Binding_Source_Pesquisa(XFiltro)
            '
            If Trim(txt_Texto.Text) <> "" Then
                ' With search text, every view column is fetched; without it, the explicit list
                ' below is used. Either way the result must contain the columns read later by
                ' name: CD_NOTA, NR_DOCUMENTO, CD_FILIAL, CD_EMPRESA, DS_ESPECIE, CD_ENTIDADE,
                ' DS_ENTIDADE, CD_STATUS and X_ARMAZENOU_QDRIVE.
                X = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS WHERE (" & XFiltro & ") ORDER BY CD_NOTA DESC"
            Else
                ' DS_OPERACAO is derived in SQL: CD_OPERACAO 1 gives 'ENTRADA' and any other value
                ' gives 'SAIDA'. Dropping a column from this list breaks the grid, selection or
                ' formatting code that reads it by name.
                X = "SELECT NR_RECEITA, CD_NOTA, CD_STATUS, DS_STATUS, CD_FILIAL, CD_EMPRESA, CD_SERIE_NF, DS_SERIE_NF, NR_NFP, NR_SERIE_DANFE, CD_STATUS_INTEGRACAO_MIVORIO, CD_CHAVE_MIVORIO_TRIBUTARIO, NR_CPFCNPJ_ENTIDADE, CD_TIPODOCUMENTO, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_TIPODOCUMENTO, DS_ENTIDADE, DS_STATUS_NFE_RETORNO, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, CASE CD_OPERACAO WHEN 1 then 'ENTRADA' ELSE 'SAIDA' END AS DS_OPERACAO, CD_NOTA_REFERENCIADA, DS_FANTASIA_ENTIDADE, X_ARMAZENOU_QDRIVE, CD_ENTIDADE, DS_ESPECIE FROM DBO.SEL_NOTAS_EMITIDAS WHERE (" & XFiltro & ") ORDER BY CD_NOTA DESC"
            End If
            '
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status bar repaint before the blocking query starts.
            System.Windows.Forms.Application.DoEvents()
            '
            Loading_Inicia()
            ' Kept false while the grid is rebinding, so grid key-up and tab clicks do not reload
            ' items for a row that is still changing.
            X_Pesquisou = False
            ' The DataSet table is named here, and the DataMember below looks it up by the same
            ' name, so the two strings must stay identical.
            Call Set_Data_Pesquisa(X, ds, "SEL_NOTAS_EMITIDAS", 0)
            '
            bd.DataSource = ds
            bd.DataMember = ds.Tables("SEL_NOTAS_EMITIDAS").TableName
            ' Applies the user's saved column ordering to the binding source before the grid
            ' receives it.
            Call Ordenar_Dados_Configuracao_Usuario(bd)
            '
            Nav_Bar.BindingSource = bd
            ' The grid drops the old binding first, then takes the new source.
            dgv_Pesquisa.DataSource = Nothing
            dgv_Pesquisa.DataSource = bd
            '
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' With no rows, both detail loaders fall back to CD_NOTA = 0, which clears the
                ' item and installment grids of the previous search's data.
                Call Pesquisar_Itens()
                Call Pesquisar_Parcelas()
            Else
                dgv_Pesquisa.Focus()
                '
                Select Case tab_Principal.SelectedTab.Text
                    Case "Produtos"
                        Call Pesquisar_Itens()
                    Case "Parcelas"
                        Call Pesquisar_Parcelas()
                End Select
            End If
            '
            X_Pesquisou = True
            '
            Loading_Fim()
            X = ""
            Y = ""
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the items of the main grid's current note into the Produtos grid. The CD_NOTA cell
    ''' value is placed straight into the filter; with no rows, the filter CD_NOTA = 0 returns an
    ''' empty set that clears the grid.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim X As String
            Dim Y As String
            Dim ds As DataSet = New DataSet
            Dim bd As BindingSource = New BindingSource
            '
            If dgv_Pesquisa.RowCount <= 0 Then
                X = "(CD_NOTA = 0)"
            Else
                X = "(CD_NOTA = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value & ")"
            End If
            '
            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            '
            Call Set_Data_Pesquisa("SELECT CD_ITEM, CD_IDENTIFICACAO, CD_MATERIAL, DS_MATERIAL, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, VL_LIQUIDO, CD_MARCA FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_PESQUISA WHERE (" & X & ") ORDER BY CD_NOTA", ds, "SEL_NOTAS_EMITIDAS_ITENS_PESQUISA", 0)
            '
            bd.DataSource = ds
            ' Must match the table name passed to Set_Data_Pesquisa above.
            bd.DataMember = ds.Tables("SEL_NOTAS_EMITIDAS_ITENS_PESQUISA").TableName
            '
            dgv_Pesquisa_Itens.DataSource = bd
            '
            X = ""
            Y = ""
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the installments of the current note, following the same pattern as Pesquisar_Itens
    ''' but reading the base table directly.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()
        Try
            Dim X As String
            Dim Y As String
            Dim ds As DataSet = New DataSet
            Dim bd As BindingSource = New BindingSource
            '
            If dgv_Pesquisa.RowCount <= 0 Then
                X = "(CD_NOTA = 0)"
            Else
                X = "(CD_NOTA = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value & ")"
            End If
            '
            st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."
            System.Windows.Forms.Application.DoEvents()
            '
            Call Set_Data_Pesquisa("SELECT CD_NOTA, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.TBL_NOTAS_EMITIDAS_PARCELAS WHERE (" & X & ")", ds, "TBL_NOTAS_EMITIDAS_PARCELAS", 0)
            '
            bd.DataSource = ds
            ' Must match the table name passed to Set_Data_Pesquisa above.
            bd.DataMember = ds.Tables("TBL_NOTAS_EMITIDAS_PARCELAS").TableName
            '
            dgv_Pesquisa_Parcela.DataSource = bd
            '
            X = ""
            Y = ""
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Joins the CD_NOTA of every selected row with semicolons and writes the list into the label
    ''' form's box, then closes this form. For other callers it only closes the form.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            Dim Linha As Integer
            '
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            '
            Select Case frm_Chamou
                ' Reached from Selecionar only when more than one row is selected, so at least one
                ' code is appended and the trailing-character cut below has something to remove.
                Case "frm_Materiais_Etiquetas_OutrasNotas"
                    frm_Materiais_Etiquetas.txt_NFOutras.Text = ""
                    For Linha = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Linha).Selected = True Then
                            ' Each selected row adds its code and a semicolon; selecting rows 15
                            ' and 22 builds "15;22;".
                            frm_Materiais_Etiquetas.txt_NFOutras.Text = frm_Materiais_Etiquetas.txt_NFOutras.Text & dgv_Pesquisa.Rows(Linha).Cells.Item("CD_NOTA").Value & ";"
                            frm_Materiais_Etiquetas.lbl_NFOutras.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    ' Removes the final semicolon, so "15;22;" becomes "15;22".
                    frm_Materiais_Etiquetas.txt_NFOutras.Text = Mid(frm_Materiais_Etiquetas.txt_NFOutras.Text, 1, Len(frm_Materiais_Etiquetas.txt_NFOutras.Text) - 1)
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFOutras, "")
                    'Envia Um [TAB] para Carregar o Form
                    SendKeys.Send("{TAB}")
            End Select
            '
            Me.Close()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Hands the current row back according to frm_Chamou, then closes the form. Most callers
    ''' receive only CD_NOTA in the shared Codigo_Pesquisado, which they read after this form
    ''' closes.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            '
            Select Case frm_Chamou
                Case "frm_Outras_Notas"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                Case "frm_Custos_Desdobramentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                Case "frm_Outras_Notas_Transferencia"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                Case "frm_Importar_Lancamentos"
                    ' The import form's Get_Outras_Notas runs right away, while Codigo_Pesquisado
                    ' holds the chosen note.
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                    'Chama método das Nota Fiscais para trazer os dados
                    Call frm_Importar_Lancamentos.Get_Outras_Notas()
                    '
                    If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' Answering Yes reruns the search and returns before Me.Close, so the form
                        ' stays open for the next import.
                        Call Pesquisar()
                        Exit Sub
                    End If
                Case "frm_Materiais_Etiquetas"
                    frm_Materiais_Etiquetas.txt_NFOutras.Text = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                    '
                    If Trim(dgv_Pesquisa.CurrentRow.Cells.Item("NR_DOCUMENTO").Value.ToString) <> "" Then
                        ' The document number is padded to seven digits, so 123 is shown as "Nota
                        ' Fiscal Nr.: 0000123".
                        frm_Materiais_Etiquetas.lbl_NFOutras.Text = "Nota Fiscal Nr.: " & Format(CDbl(dgv_Pesquisa.CurrentRow.Cells.Item("NR_DOCUMENTO").Value), "0000000")
                    Else
                        frm_Materiais_Etiquetas.lbl_NFOutras.Text = "Sem Número de Nota Fiscal "
                    End If
                    '
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFOutras, "")
                    'Envia Um [TAB] para Carregar o Form
                    SendKeys.Send("{TAB}")
                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    ' The target form receives several row values directly: document number,
                    ' branch, company, note code, document kind and entity. Each column must be
                    ' present in the grid's source.
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.txt_NrDocumento.Text = dgv_Pesquisa.CurrentRow.Cells.Item("NR_DOCUMENTO").Value

                    'Adição para solução corrigindo problema no preenchimento de determinados campos com valores vazios nos documentos de entrada
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoFilial = dgv_Pesquisa.CurrentRow.Cells.Item("CD_FILIAL").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEmpresa = dgv_Pesquisa.CurrentRow.Cells.Item("CD_EMPRESA").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoLancamento = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.tipoDocumento = dgv_Pesquisa.CurrentRow.Cells.Item("DS_ESPECIE").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEntidade = dgv_Pesquisa.CurrentRow.Cells.Item("CD_ENTIDADE").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.descricaoEntidade = dgv_Pesquisa.CurrentRow.Cells.Item("DS_ENTIDADE").Value
                Case "frm_Materiais_Etiquetas_OutrasNotas"
                    'Verifica Múltipla Seleção
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Call Multi_Selecao()
                    Else
                        frm_Materiais_Etiquetas.txt_NFOutras.Text = dgv_Pesquisa.CurrentRow.Cells.Item("CD_NOTA").Value
                        '
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFOutras, "")
                        'Envia Um [TAB] para Carregar o Form
                        SendKeys.Send("{TAB}")
                    End If
            End Select
            '
            Me.Close()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up each column by its grid column name. If a name is missing, the lookup returns
    ''' Nothing and the Catch skips every alignment after it, including the AutoGenerateColumns
    ''' settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_NOTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS_INTEGRACAO_MIVORIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_CHAVE_MIVORIO_TRIBUTARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_TIPODOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_UF_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_SERIE_DANFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off column generation keeps the extra columns returned by the full-view
            ' query from adding grid columns; only the columns defined on the grid are shown.
            dgv_Pesquisa.AutoGenerateColumns = False
            '
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.AutoGenerateColumns = False
            '
            dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Parcela.AutoGenerateColumns = False
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a hint for the chosen search field. Indexes 16 and 17 have no case, so the previous
    ''' hint stays on screen.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, txt_Texto)
            '
            Select Case cmb_Campos.SelectedIndex
                Case 0 'Código
                    sta_Info.Text = "Código do Lançamento."
                Case 1 'Número do Documento
                    sta_Info.Text = "Número do Documento."
                Case 2 'Nome Entidade
                    sta_Info.Text = "Nome da Entidade."
                Case 3 'Data de Emissão 
                    sta_Info.Text = "Data de Emissão."
                Case 4 'Status
                    sta_Info.Text = "Código do Status."
                Case 5 'Ticket Pesagem
                    sta_Info.Text = "Ticket de Pesagem."
                Case 6 'Código Entidade
                    sta_Info.Text = "Código da Entidade."
                Case 7 'Complemento
                    sta_Info.Text = "Observações."
                Case 8 'Tipo Documento 
                    sta_Info.Text = "Tipo de Documento."
                Case 9 'Cidade 
                    sta_Info.Text = "Cidade da Entidade."
                Case 10 'Cnpj Entidade 
                    sta_Info.Text = "CNPJ da Entidade."
                Case 11 'Serie
                    sta_Info.Text = "Código da Série da Nota Fiscal."
                Case 12 'Serie Danfe
                    sta_Info.Text = "Série Danfe para Nota Fiscal."
                Case 13 'Código Pedido
                    sta_Info.Text = "Código do Pedido."
                Case 14 'Codigo Orçamento
                    sta_Info.Text = "Código do Orçamento."
                Case 15 'Nota Fiscal Produtor
                    sta_Info.Text = "Número Nota Fiscal de Produtor."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_PesqOutras_Notas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Clears the shared caller names so the next search form does not inherit this
            ' caller's behaviour.
            frm_Nome = ""
            frm_Chamou = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_PesqOutras_Notas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Searches on the configurable search key only when Shift is not held, since vbEmpty
            ' compares as zero, that is False.
            If e.KeyCode = Cd_Pesquisar And e.Shift = vbEmpty Then
                e.Handled = False
                '
                Call Pesquisar()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_PesqOutras_Notas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Const vbEnterC As Integer = 13
            Const vbEscC As Integer = 27
            '
            Select Case Asc(e.KeyChar)
                Case vbEnterC
                    ' Enter is marked handled at form level, and Esc closes the search.
                    e.Handled = True
                Case vbEscC
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter in the text box searches at once, without going through the configured
                ' search key.
                Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                ' Filters each keystroke by field type: numeric fields pass through Numeros, the
                ' CNPJ field passes through NumerosComPonto, and all other fields pass through
                ' Letras. Each helper returns the character to keep.
                Case 0, 1, 3, 4, 5, 6, 11, 12, 13, 14, 15, 16 ' Só Números Códigos
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case 10 ' Cnpj
                    e.KeyChar = Convert.ToChar(NumerosComPonto(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False) 'NomeRazao
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the match method repeats the search only when there is text to match.
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                ' Disables the method combo for these fields, which the search treats as exact
                ' numeric or date matches. Clearing the text keeps a value typed for one field
                ' from being sent as another field's criterion.
                Case 0, 1, 3, 4, 5, 10, 11, 12, 13, 14
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            '
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        ' Pairs with ComFocus in GotFocus to restore the box's unfocused look.
        Call SemFocus(Me, txt_Texto)
    End Sub

    Private Sub frm_PesqOutras_Notas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Header alignment needs the designer columns to exist, which they do by Load; data
        ' binding happens only later, in Pesquisar.
        Call Alinha_Header()
    End Sub
    Private Sub frm_PesqOutras_Notas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Setting cmb_Campos below raises its change handler, which clears the text. When
            ' cmb_Metodo is then set, its handler finds empty text and does not search, so opening
            ' the form never triggers a query.
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            Call Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Pesquisa_Itens)
            '
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            '
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' The saved method is converted to an index; it must be a valid position in
            ' cmb_Metodo, or the assignment throws and the Catch reports it.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the configured search key as a keystroke, so the button follows the same path
            ' as pressing that key: the form's KeyDown handler, which calls Pesquisar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            ' Selecionar decides between single and multiple selection by counting the selected
            ' rows.
            Call Selecionar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        ' A click reloads the visible detail tab for the clicked row. Unlike KeyUp and the tab
        ' click, this handler does not wait for X_Pesquisou on the Produtos tab.
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
        '
        Select Case tab_Principal.SelectedTab.Text
            Case "Produtos"
                Call Pesquisar_Itens()
            Case "Parcelas"
                Call Pesquisar_Parcelas()
        End Select
    End Sub
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub
    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter in the grid selects the current row, just as a double-click does.
                Call Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Shows information for the base table and for the view that this search queries.
            Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS", "SEL_NOTAS_EMITIDAS")
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            'Status
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "CD_STATUS" Then
                If Not e.Value Is Nothing Then
                    Select Case e.Value.ToString
                        Case "2" 'Autorizado
                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = System.Drawing.SystemColors.ButtonFace
                        Case "4" 'Cancelado
                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = System.Drawing.Color.MistyRose
                    End Select
                End If
            ElseIf dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ARMAZENOU_QDRIVE" Then
                ' AndAlso stops before the comparison when the value is DBNull, so a null flag
                ' shows "NÃO" and only a true flag shows "SIM".
                If IsDBNull(e.Value) = False AndAlso e.Value = True Then
                    e.Value = "SIM"
                Else
                    e.Value = "NÃO"
                End If
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        ' Keyboard moves in the grid refresh the visible detail tab for the new current row; on
        ' Produtos this waits until a search has finished binding.
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
        '
        Select Case tab_Principal.SelectedTab.Text
            Case "Produtos"
                If X_Pesquisou Then Call Pesquisar_Itens()
            Case "Parcelas"
                Call Pesquisar_Parcelas()
        End Select
        '
    End Sub
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
    End Sub
    ''' <summary>
    ''' Set to false at the start of each search's binding and to true once it completes; it gates
    ''' only the Produtos reloads triggered by grid key-up and tab clicks.
    ''' </summary>
    Dim X_Pesquisou As Boolean = False
    ''' <summary>
    ''' Switching tabs loads that tab's data for the current note; Parcelas always loads, while
    ''' Produtos loads only after a search has completed.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
        '
        Select Case tab_Principal.SelectedTab.Text
            Case "Produtos"
                If X_Pesquisou Then Call Pesquisar_Itens()
            Case "Parcelas"
                Call Pesquisar_Parcelas()
        End Select
    End Sub
End Class
