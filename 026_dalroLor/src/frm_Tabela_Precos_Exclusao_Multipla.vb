Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frm_Tabela_Precos_Exclusao_Multipla

    ''' <summary>
    ''' Form-level permission recordset. Get_Permissao_Usuario fills it during Load, and
    ''' Get_Permissao_User_OLD also reads it, so it must outlive any single method.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset()
    ''' <summary>
    ''' One DataSet reused for the life of the form. Carrega_Grid clears and refills its
    ''' TMP_TABELA_PRECOS_EXCLUSAO table on every reload, so the grid binding never has to be
    ''' rebuilt from scratch.
    ''' </summary>
    Dim Ds_Pesquisa As DataSet = New DataSet()
    ''' <summary>
    ''' Binding source between Ds_Pesquisa and dgv_Pesquisa. Carrega_Grid re-points it each reload
    ''' and moves it to the first row.
    ''' </summary>
    Dim Bs_Pesquisa As BindingSource = New BindingSource()
    ''' <summary>
    ''' Replaced with a new adapter on each Carrega_Grid, so it always holds the query for the most
    ''' recent reload.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Decimal places for the unit-price column. It starts at 0 as an Integer field.
    ''' Carrega_Configuracoes_Filial sets it from the branch row, or sets it to 2 when the branch
    ''' has no row.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Tipo_Dados As String

    ''' <summary>
    ''' Reads this form's permission row for the logged-in user. When include, delete and alter are
    ''' all false, it appends a read-only tag to the window title. No return value is assigned, so
    ''' the function yields 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor, which makes RecordCount usable right after the
                ' recordset opens.
                .CursorLocation = 3

                'Verificando Permissoes para incluir,alterar e excluir...

                Dim Sql_Banco As String

                ' The view row is matched on this form's Name and the current user code, so
                ' renaming the form changes which permission row is found.
                Sql_Banco = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_Banco)
                Sql_Banco = String.Empty

                ' Reading Fields when the query returned no row raises an ADO error, which lands
                ' in the Catch below, and the title is left unchanged.
                If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then 'Somente leitura
                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Loads the company/branch setting for unit-price decimals and applies it as the display
    ''' format of the VL_UNITARIO column. For example, a stored value of 4 gives format "n4", so
    ''' 12.5 shows as 12.5000; a missing branch row gives "n2". It must run after the grid's
    ''' designer columns exist, because it indexes the column by name. It finishes by calling
    ''' Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Rst_Geral As New ADODB.Recordset
            Dim Sql_Instancia As String

            With Rst_Geral
                .ActiveConnection = ConexaoBd.CnBanco
                ' Client-side cursor so the RecordCount test below sees the real row count.
                .CursorLocation = 3

                Sql_Instancia = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                Sql_Instancia = String.Empty

                If (.RecordCount > 0) Then
                    ' IsNumeric guards against a NULL or non-numeric column value. In that case
                    ' the field keeps its prior value, which is 0 on first load.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    ' Fallback used only when the branch has no configuration row at all.
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' A value of 0 leaves the column with whatever format the designer gave it,
                ' instead of forcing "n0".
                If (Numero_Casas_Decimais_Vl_Unitario > 0) Then
                    dgv_Pesquisa.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

                End If

                .Close()

            End With

            Rst_Geral = Nothing


            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Assigns toolbar icons from the main form's shared image list by fixed index. The indices
    ''' must keep matching that list's order, or the buttons show the wrong pictures or an index
    ''' error reaches the Catch.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Executar.Image = frm_Principal.img_Menus.Images(20)

            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the search. It checks that a price table code is present, refuses to continue while any
    ''' field on the form has a pending error, replaces the user's temporary rows with the items
    ''' that match the filters, and reloads the grid.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' The price table is the one required filter. Its error is raised here so the
            ' ErrorProvider check below also catches a blank code.
            If Not IsNumeric(txt_Tabela_Preco.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Verifica_ErrorProvider looks at every control's error, so a lookup field that failed
            ' its Validating lookup also blocks the search here.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48 + 0, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Deleta registros de produtos pesquisados pelo formulário e pelo usuário logado
            'Isto evita de o usuário ficar manipulando a mesma gride em diversas janelas.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's temporary rows are removed, so a new search replaces the previous
            ' result without touching other users' rows.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_EXCLUSAO WHERE CD_USUARIO = " & Codigo_Usuario)


            Dim Filtro_Pesquisa As String

            frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
            Application.DoEvents()

            'Limpa as variaveis
            Filtro_Pesquisa = ""

            ' Every search is limited to one price table. Each optional filter appends " AND (…)".
            ' For example, table 5, products 100 to 200 and group 3 give "CD_TABELA_PRECO = 5 AND
            ' (CD_MATERIAL BETWEEN 100 AND 200) AND (CD_GRUPO = 3)".
            Filtro_Pesquisa = "CD_TABELA_PRECO = " & txt_Tabela_Preco.Text

            ' The product range is applied only when the final code is filled and both ends are
            ' numeric. Because the initial box's Validating copies its value into the final box,
            ' typing only 150 yields BETWEEN 150 AND 150.
            If Trim(txt_CodProduto_Final.Text) <> "" AndAlso IsNumeric(txt_CodProduto_Inicial.Text) AndAlso IsNumeric(txt_CodProduto_Final.Text) Then
                Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_MATERIAL BETWEEN " & txt_CodProduto_Inicial.Text & " AND " & txt_CodProduto_Final.Text & ")"
            End If

            ' Numeric-code filters: a blank or non-numeric box adds nothing, so leaving a field
            ' empty means "any".
            If IsNumeric(txt_Produto.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            If IsNumeric(txt_SubGrupo.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Grupo.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
            If IsNumeric(txt_SubGrupo.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
            If IsNumeric(txt_Marca.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_MARCA = " & txt_Marca.Text & ")"
            If IsNumeric(txt_Classificacao.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"

            If IsNumeric(txt_FrPagto.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
            If IsNumeric(txt_Tipo.Text) Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_TIPO = " & txt_Tipo.Text & ")"

            ' Text filters double any single quote so the typed value stays inside the SQL
            ' literal. NCM, name and supplier are substring matches, so supplier 42 also matches
            ' 142 or 420.
            If Trim(txt_NCM.Text) <> "" Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_NCM Like '%" & Replace(txt_NCM.Text, "'", "''") & "%')"
            If Trim(txt_Nome_Produto.Text) <> "" Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            If Trim(txt_Fornecedor.Text) <> "" Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_FORNECEDOR Like '%" & Replace(txt_Fornecedor.Text, "'", "''") & "%')"
            ' The identification code is a prefix match with no leading wildcard, so "AB" matches
            ' "AB12" but not "XAB".
            If Trim(txt_CodIdentificacao.Text) <> "" Then Filtro_Pesquisa = Filtro_Pesquisa & " AND (CD_IDENTIFICACAO Like '" & Replace(txt_CodIdentificacao.Text, "'", "''") & "%')"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_TABELA_PRECOS_EXCLUSAO (CD_TABELA_PRECO, CD_ITEM,     CD_USUARIO,         CD_IDENTIFICACAO, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_UNITARIO)" &
                                      "SELECT                                      CD_TABELA_PRECO, CD_ITEM, " & Codigo_Usuario & ", CD_IDENTIFICACAO, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_UNITARIO " &
                                      "FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE (" & Filtro_Pesquisa & ")")

            Carrega_Grid()

            ' Stores the focused control's current text in txt_DescCampo. The Validating handlers
            ' compare against it to skip the database lookup when a field's text has not changed.
            If Not (Me.ActiveControl Is Nothing) Then txt_DescCampo = Me.ActiveControl.Text

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Public Sub Carrega_Grid()

        Try
            Dim Filtros As String
            Dim Consultas As String

            Filtros = ""
            Consultas = ""

            Filtros = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

            Consultas = "SELECT * FROM DBO.TMP_TABELA_PRECOS_EXCLUSAO WHERE (" & Filtros & ") ORDER BY CD_MATERIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' Clear removes the rows but keeps the table schema, so the Fill below repopulates the
            ' table instead of appending to it.
            Ds_Pesquisa.Clear()

            ' The OleDb adapter is built from the ADO connection's connection string. It opens and
            ' closes its own connection for Fill, separate from ConexaoBd.CnBanco.
            Dt_Adapter = New OleDbDataAdapter(Consultas, ConexaoBd.CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "TMP_TABELA_PRECOS_EXCLUSAO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' DataMember names the filled table, so the binding source exposes its rows rather
            ' than the DataSet's table list.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_TABELA_PRECOS_EXCLUSAO").TableName

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' A reload that finds nothing always shows this message, including the reload done
            ' right after Limpar empties the table.
            If (dgv_Pesquisa.RowCount = 0) Then
                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", vbOKOnly + vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()

            End If

            Loading_Fim(False)

            Bs_Pesquisa.MoveFirst()

            Filtros = String.Empty
            Consultas = String.Empty

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes, from the real price-table items table, every grid row whose X_EXCLUIR cell is
    ''' checked, keyed by price table and item. It runs only after a warning and a confirmation
    ''' whose default button is No. The temporary table and the grid are not refreshed afterwards,
    ''' so deleted items stay visible until the next search.
    ''' </summary>
    Private Sub Excluir_Tabela_Preco()

        Try
            Dim Hora_Servidor As String

            Dim i As Integer

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Formata_Campos()

            ' An informational warning only. The real choice is the Yes/No question that follows.
            MsgBox("ATENÇÃO... ESTÁ OPERAÇÃO NÃO PODERÁ SER DESFEITA!" & vbCrLf & "NÃO SERÁ POSSÍVEL RECUPERAR OS DADOS EXCLUÍDOS/REMOVIDOS.", vbOKOnly + vbExclamation, My.Application.Info.Title)

            ' vbDefaultButton2 makes No the default, so pressing Enter cancels.
            If MsgBox("CONFIRMA EXCLUIR/REMOVER OS PRODUTOS DA TABELA DE PREÇO ATUAL?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Loading_Inicia(False)

            ' Commits a checkbox still in edit mode, so the last click is seen by the loop below.
            dgv_Pesquisa.EndEdit()

            Dim ComandoBuilder As New OleDbCommandBuilder(Dt_Adapter)
            Dim linha_Atualizar As DataTable = Ds_Pesquisa.Tables(0).GetChanges

            i = 0

            Hora_Servidor = Busca_DataHora_Servidor(4)

            ' Each delete runs as its own command on the shared connection. If one fails, the loop
            ' stops in the Catch and the earlier deletes remain applied.
            For i = 0 To dgv_Pesquisa.RowCount - 1 ' Percorre o Dgv e realiza a exclusão.

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Item " & dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value & " Tabela de Preço " & dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & "."
                Application.DoEvents()

                ' Only checked rows are deleted. Unchecked rows are skipped but still update the
                ' status text above.
                If dgv_Pesquisa.Rows(i).Cells("X_EXCLUIR").Value = True Then

                    ' The row is highlighted while its delete runs and unhighlighted afterwards,
                    ' as visual progress feedback.
                    dgv_Pesquisa.Rows(i).Selected = True

                    'Deleta o Item
                    ConexaoBd.CnBanco.Execute("DELETE DBO.TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND CD_ITEM = " & dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value)

                    dgv_Pesquisa.Rows(i).Selected = False

                End If

            Next i

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("Tabela de Preço Atualizada com Sucesso!", vbOKOnly + vbInformation, My.Application.Info.Title)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Right-aligns the numeric headers and centres the checkbox header. It also turns off column
    ''' auto-generation, so each later rebind uses only the designer columns. It must run before the
    ''' first Carrega_Grid, as Load does.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("PR_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns("X_EXCLUIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Without this, rebinding would add a column for every temporary-table field next to
            ' the designed ones.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar. DoEvents lets the text repaint before the caller continues.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Hands the closing form to Libera_Form.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Exclusao_Multipla_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Form-level shortcut keys shared with the toolbar buttons. The search key runs Localizar, the
    ''' info key opens table information for the temporary table, and the exit key closes the form.
    ''' Shift is compared with 0, so each action fires only when Shift is not held.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Exclusao_Multipla_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Handled stays False, so the key also continues to the focused control.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Pesquisar

                e.Handled = False

                Localizar()

            End If


            If (e.KeyCode = Cd_InfoTab And e.Shift = 0) Then 'Informacao
                e.Handled = False

                ' Shows information about TMP_TABELA_PRECOS_EXCLUSAO and returns early, so no
                ' later branch is tested for this key.
                Informacao_Tabelas(Me, "TMP_TABELA_PRECOS_EXCLUSAO", "")

                Exit Sub

            End If

            If (e.KeyCode = Cd_Sair And e.Shift = 0) Then 'Sair
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Exclusao_Multipla_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Toolbar buttons send their shortcut key instead of calling methods directly, so mouse and
    ''' keyboard go through the same KeyDown path. The braces are SendKeys syntax for a named key,
    ''' such as {F5}.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}") 'Informações das Tabelas

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters. Permissions and UI setup come first, then the branch decimal format and
    ''' header alignment, which index grid columns by name, then clearing this user's temporary
    ''' rows. Last, the price table is prefilled from the price-items form. The Shown handler runs
    ''' afterwards and can override that prefill.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Exclusao_Multipla_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            Formata_Campos()

            ' Needs the designer grid columns, since it sets VL_UNITARIO's format.
            Carrega_Configuracoes_Filial()

            Alinha_Header()

            'Deleta registros de produtos pesquisados pelo formulário e pelo usuário logado
            'Isto evita de o usuário ficar manipulando a mesma gride em diversas janelas.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_EXCLUSAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Reads the code and description straight from the price-items form's controls. If
            ' that form has no table selected, these boxes stay blank and the search requires a
            ' code.
            txt_Tabela_Preco.Text = frm_Tabela_Precos_Itens.ed_Tabela.Text
            lbl_Tabela_Preco.Text = frm_Tabela_Precos_Itens.lab_Tabela.Text

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the delete of the checked items.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Excluir_Tabela_Preco()
    End Sub

    ''' <summary>
    ''' Handlers for the initial product-code box (named NrDocumento). They show the hint text on
    ''' focus and restore the field on leaving.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        ' Replaces each keystroke with the character NumerosP returns for its code, restricting
        ' the box to positive numbers.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar))) 'Numeros Positivos
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_CodProduto_Inicial.Validating


        ' When the initial code changed since focus, it is copied into the final code, giving a
        ' one-value range by default. For example, typing 150 makes the range 150 to 150 until the
        ' final box is edited.
        If txt_CodProduto_Inicial.Text <> txt_DescCampo Then
            txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
        End If

    End Sub

    ''' <summary>
    ''' Handlers for the final product-code box, which Localizar pairs with the initial box for the
    ''' BETWEEN range.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.GotFocus
        ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    ''' <summary>
    ''' Same positive-number filter as the initial box, so both ends of the range stay numeric.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar))) 'Numeros Positivos
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_CodProduto_Final.LostFocus
        SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

    ''' <summary>
    ''' Brand code box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the brand lookup, the same as clicking its button.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Marca_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Numeros returns, so only digits and backspace reach the
    ''' box.
    ''' </summary>
    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'Somente numeros manipulando BackSpace(8)
    End Sub

    ''' <summary>
    ''' Resolves a brand code to its description. Unchanged text skips the query. A numeric code
    ''' that is unknown or inactive sets an error and cancels validation, so focus stays in the box.
    ''' Any non-numeric text, including empty, clears the label and the error, which Localizar then
    ''' reads as "no brand filter".
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating
        Try

            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    ' Only active brands (X_ATIVO = 1) are accepted.
                    Sql_Instancia = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancel keeps focus in the box, and the error stays set so Localizar also
                        ' refuses to search.
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set just before opening the shared frm_PesqPadrao lookup. The "_Marca" suffix
    ''' tells it apart from the classification, payment and type fields, which open the same lookup
    ''' form.
    ''' </summary>
    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        Try
            frm_Nome = Me.Name & "_Marca"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Classification code box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the classification lookup.
    ''' </summary>
    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Classificacao_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Numeros returns, keeping the box numeric.
    ''' </summary>
    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'Somente numeros manipulando BackSpace(8)
    End Sub

    ''' <summary>
    ''' Resolves a classification code the same way as the brand box, but with no active-flag
    ''' condition, so inactive classifications are accepted too.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try

            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Classificacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    ' Unknown code: error set and focus kept in the box.
                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Classificacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared lookup with the "_Classificacao" suffix on frm_Nome.
    ''' </summary>
    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            frm_Nome = Me.Name & "_Classificacao"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sub-group code box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what NumerosP returns, keeping the box to positive numbers.
    ''' </summary>
    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar))) 'Numeros Positivos
    End Sub

    ''' <summary>
    ''' The lookup key opens the sub-group lookup.
    ''' </summary>
    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a sub-group code, accepting only active sub-groups. Unknown codes cancel validation
    ''' and set the error. Non-numeric text clears the label and the error.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Try

            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The sub-group has its own lookup form, so frm_Nome carries the plain form name with no
    ''' suffix.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Group code box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what NumerosP returns, keeping the box to positive numbers.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar))) 'Numeros Positivos
    End Sub

    ''' <summary>
    ''' The lookup key opens the group lookup.
    ''' </summary>
    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a group code, accepting only active groups, with the same error and cancel
    ''' behaviour as the other lookup boxes.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating
        Try

            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Dedicated group lookup, so frm_Nome is the plain form name.
    ''' </summary>
    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Product code box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the product lookup.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what NumerosP returns, keeping the box to positive numbers.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar))) 'Numeros Positivos
    End Sub

    ''' <summary>
    ''' Resolves a product code through the materials view with no active-flag condition. A match
    ''' fills the description; an unknown code sets the error and keeps focus.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Dedicated materials lookup, so frm_Nome is the plain form name.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Marks every temporary row of this user for deletion in the database, then reloads the grid.
    ''' Checkbox changes made in the grid but not saved are replaced by the reloaded values. It does
    ''' nothing when the grid is empty.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click

        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' The update has no CD_MATERIAL condition, but the grid hides rows with CD_MATERIAL <=
            ' 0 and the delete loop works only on grid rows.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_EXCLUSAO SET X_EXCLUIR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the delete mark on all of this user's temporary rows, then reloads, so every checkbox
    ''' shows unchecked.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_EXCLUSAO SET X_EXCLUIR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Empties this user's temporary table, passes the form to Type_Cast, and reloads the now-empty
    ''' grid, which also shows the no-records message.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try


            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_EXCLUSAO WHERE CD_USUARIO = " & Codigo_Usuario)

            Type_Cast(Me)
            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' NCM box accepts text. Localizar matches it as a substring.
    ''' </summary>
    Private Sub txt_NCM_GotFocus(sender As Object, e As EventArgs) Handles txt_NCM.GotFocus
        ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", 0)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Letras returns for this box.
    ''' </summary>
    Private Sub txt_NCM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NCM.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NCM_LostFocus(sender As Object, e As EventArgs) Handles txt_NCM.LostFocus
        SemFocus(Me, txt_NCM, 1)
    End Sub

    ''' <summary>
    ''' Product name box. Localizar matches it as a substring of DS_MATERIAL.
    ''' </summary>
    Private Sub txt_Nome_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.GotFocus
        ComFocus(Me, txt_Nome_Produto, "Nome do Produto.", 0)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Letras returns for this box.
    ''' </summary>
    Private Sub txt_Nome_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.LostFocus
        SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

    ''' <summary>
    ''' Price table code box, the one filter Localizar requires.
    ''' </summary>
    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the price table lookup.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Numeros returns, keeping the box numeric.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'Somente numeros manipulando BackSpace(8)
    End Sub

    ''' <summary>
    ''' Validates the mandatory price table code. Non-numeric text sets the error and returns focus
    ''' without cancelling. Unchanged text skips the query. Otherwise the code must belong to the
    ''' current company and branch and be active.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try

            If Not IsNumeric(txt_Tabela_Preco.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Tabela_Preco.Focus()
                Exit Sub
            End If

            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    ' The company and branch conditions stop a table from another branch from
                    ' being accepted here, even though Localizar itself filters only on the table
                    ' code.
                    Sql_Instancia = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE (CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND X_ATIVO = 1 "
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the price table lookup with an empty second argument and frm_Nome set to the plain
    ''' form name.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Payment method box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Numeros returns, keeping the box numeric.
    ''' </summary>
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'Somente numeros manipulando BackSpace(8)
    End Sub

    ''' <summary>
    ''' The lookup key opens the payment lookup.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a payment method. Only methods that are both sale-only and active are accepted,
    ''' with the same error and cancel behaviour as the other code boxes.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared lookup with the "_FrPagto" suffix.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Tabela_Precos_Exclusao_Multipla_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Select Case frm_Nome

                Case "frm_Tabela_Precos"

                    If IsNumeric(frm_Tabela_Precos.lbl_Cod.Text) Then
                        txt_Tabela_Preco.Text = frm_Tabela_Precos.lbl_Cod.Text
                        lbl_Tabela_Preco.Text = frm_Tabela_Precos.txt_Tabela.Text
                    End If

                Case "frm_Principal_Consulta"
                    dgv_Pesquisa.Columns("X_EXCLUIR").Visible = False
                    btn_Executar.Enabled = False

                    btn_Nenhum.Enabled = False
                    btn_Todos.Enabled = False

            End Select

            ' Cleared so a later lookup or form does not read this opener's name.
            frm_Nome = String.Empty


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Product type box: hint on focus, restore on leave.
    ''' </summary>
    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        ComFocus(Me, txt_Tipo, "Código do Tipo de Produto.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub

    ''' <summary>
    ''' The lookup key opens the type lookup.
    ''' </summary>
    Private Sub txt_Tipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Numeros returns, keeping the box numeric.
    ''' </summary>
    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'Somente numeros manipulando BackSpace(8)
    End Sub

    ''' <summary>
    ''' Resolves a product type code with no active-flag condition. Unknown codes set the error and
    ''' keep focus.
    ''' </summary>
    Private Sub txt_Tipo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo.Validating
        Try

            If txt_Tipo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT DS_TIPO FROM DBO.TBL_MATERIAIS_TIPOS WHERE CD_TIPO = " & txt_Tipo.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            Else
                lbl_Tipo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared lookup with the "_Tipos" suffix.
    ''' </summary>
    Private Sub btn_Tipo_Click(sender As Object, e As EventArgs) Handles btn_Tipo.Click
        Try
            frm_Nome = Me.Name & "_Tipos"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Supplier box. It accepts letters and digits because a numeric value may be either a code or
    ''' a CPF/CNPJ.
    ''' </summary>
    Private Sub txt_Fornecedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.GotFocus
        ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.LostFocus
        SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, True)) 'Aceita letras e numeros
    End Sub

    ''' <summary>
    ''' The lookup key opens the supplier lookup.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fornecedor.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Fornecedor_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Numeric input is matched against either the entity code or the CPF/CNPJ cleaned by
    ''' LIMPAR_CNPJ_ALFANUMERICO, plus the branch filter from Get_Filtro_Entidade_Filial. On a match
    ''' the box is rewritten to the entity code, so entering supplier 42's CNPJ leaves "42".
    ''' Non-numeric, non-empty text opens the supplier lookup, and if the box is still non-numeric
    ''' afterwards it is cleared.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor.Validating
        Try

            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Fornecedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim Rst_Geral As New ADODB.Recordset
                Dim Sql_Instancia As String

                With Rst_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Sql_Instancia = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES WHERE " &
                                    "(CD_ENTIDADE = " & txt_Fornecedor.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Sql_Instancia)
                    Sql_Instancia = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Replacing the text with CD_ENTIDADE makes Localizar filter on the code
                        ' even when a CNPJ was typed.
                        txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Geral = Nothing

            ElseIf txt_Fornecedor.Text <> "" Then

                frm_Nome = Me.Name & "_Fornecedor"

                Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                If Not IsNumeric(txt_Fornecedor.Text) Then
                    txt_Fornecedor.Text = ""
                    lbl_Fornecedor.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Fornecedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity lookup with the "_Fornecedor" suffix, the same call Validating makes for
    ''' text input.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Fornecedor.Click
        Try

            frm_Nome = Me.Name & "_Fornecedor"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Identification code box. Localizar matches it as a prefix.
    ''' </summary>
    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.GotFocus
        ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    ''' <summary>
    ''' Replaces the keystroke with what Letras returns for this box.
    ''' </summary>
    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.LostFocus
        SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub
End Class
