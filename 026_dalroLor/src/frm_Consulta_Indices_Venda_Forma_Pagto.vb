' Runs a query screen for sale values and sale indexes per payment method, filtered by product,
' payment method, group, subgroup, brand, name, identification code, smart code and barcode. A
' search builds one SQL filter from the filled fields, replaces the current user's rows in a
' temporary table with rows from a selection view, then loads a report view restricted to the same
' user and filter into a DataSet that a BindingSource feeds to the grid and navigator. Each code
' field has a Validating handler that looks the code up, shows its description in a label or flags
' the field through the main form's ErrorProvider and cancels the focus change. The search refuses
' to run while any field is still flagged, and a valid product code or the search key starts it.
' Printing passes a report formula through the shared Ds_Formula_Relatorio, built either from the
' CD_ID of the selected grid rows or from the user's code.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Public Class frm_Consulta_Indices_Venda_Forma_Pagto
    ''' <summary>
    ''' Permission recordset that Get_Permissao_Usuario fills when the form is first shown.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the result table of the last search; Get_Valor_Indice_Forma_Pagamento clears it and
    ''' fills it again on every run, so it only ever holds one search.
    ''' </summary>
    Dim Ds_VlVenda_Indice_FrPagto As New DataSet
    ''' <summary>
    ''' Bridges the DataSet table to the grid and, once a search has run, to nav_Bar as well.
    ''' Several handlers reassign it to nav_Bar before each search.
    ''' </summary>
    Dim Bs_VlVenda_Indice_FrPagto As New BindingSource

    ''' <summary>
    ''' Copies icons from the main form's shared image list by fixed index. The indexes must follow
    ''' that list's order. If one index is out of range, the Try stops there and the buttons after
    ''' it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Cotacao_Compra.Image = frm_Principal.img_Menus.Images(19)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte
        Dim Texto As String
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Texto = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Texto)
            Texto = ""

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Runs the whole search in a fixed order: validation gate, filter building, clearing of the
    ''' user's temporary rows, the copy insert, the read-back and the grid binding. Each step
    ''' depends on the previous one, because the read-back only sees rows that the insert just
    ''' stamped with this user's code.
    ''' </summary>
    Private Sub Get_Valor_Indice_Forma_Pagamento()
        Dim Ped_Produto As String
        Dim Texto As String
        Try
            ' Any field still marked by the ErrorProvider, such as a product code that was not
            ' found, stops the search before any database work and sends focus to the faulty
            ' field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Ped_Produto = ""
            ' This always-true base condition lets every later clause start with " AND " whatever
            ' the mix of filled fields. With only a brand of 3 the filter becomes "(CD_MATERIAL >
            ' 0) AND (CD_MARCA = 3)".
            Ped_Produto = "(CD_MATERIAL > 0)"

            If Trim(txt_Produto.Text) <> "" Then
                ' Somente_Codigos keeps digits and semicolons, and each semicolon then turns into
                ' an OR on the same column. "12;15" yields " AND (CD_MATERIAL = 12 OR CD_MATERIAL
                ' = 15)".
                Ped_Produto = Ped_Produto & " AND (CD_MATERIAL = " & Replace(Somente_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                ' The same semicolon-to-OR expansion as for products, applied to payment method
                ' codes, so "1;4" selects both methods.
                Ped_Produto = Ped_Produto & " AND (CD_FORMA_PAGAMENTO = " & Replace(Somente_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            ' IsNumeric gates the group, subgroup and brand filters. A semicolon list such as
            ' "3;4" is not numeric, so in practice only a single code reaches these clauses, and
            ' an empty box adds nothing.
            If IsNumeric(txt_Grupo.Text) = True Then
                Ped_Produto = Ped_Produto & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            If IsNumeric(txt_SubGrupo.Text) = True Then
                Ped_Produto = Ped_Produto & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If IsNumeric(txt_Marca.Text) = True Then
                Ped_Produto = Ped_Produto & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Nome_Produto.Text) <> "" Then
                ' Name search is a contains match. Single quotes are doubled so they stay inside
                ' the SQL literal, and "D'AGUA" is sent as 'D''AGUA'.
                Ped_Produto = Ped_Produto & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            End If

            If Trim(txt_CodIdentificacao.Text) <> "" Then
                ' X_Pesquisa_Cod_Identificacao_Vinculado comes from the system configuration read
                ' in Shown. When it is set, whatever Get_Materiais_Codigo_Identificacao returns is
                ' appended inside the same parentheses, right after the LIKE literal.
                If X_Pesquisa_Cod_Identificacao_Vinculado = False Then
                    ' Identification code uses a prefix match ("ABC%"), unlike the name and
                    ' barcode, which match anywhere.
                    Ped_Produto = Ped_Produto & " AND (CD_IDENTIFICACAO Like '" & Replace(txt_CodIdentificacao.Text, "'", "''") & "%')"
                Else
                    Ped_Produto = Ped_Produto & " AND (CD_IDENTIFICACAO Like '" & Replace(txt_CodIdentificacao.Text, "'", "''") & "%'" & Get_Materiais_Codigo_Identificacao(txt_CodIdentificacao.Text, False, False) & ")"
                End If
            End If

            If Trim(txt_NrCod_Inteligente.Text) <> "" Then
                ' Smart code is also a prefix match, with single quotes doubled as for the other
                ' text filters.
                Ped_Produto = Ped_Produto & " AND (CD_INTELIGENTE Like '" & Replace(txt_NrCod_Inteligente.Text, "'", "''") & "%')"
            End If

            If Trim(txt_CodBarras.Text) <> "" Then
                ' Barcode matches anywhere in the stored value, so a partial barcode typed from
                ' its middle still finds the product.
                Ped_Produto = Ped_Produto & " AND (CD_CODBARRA Like '%" & Replace(txt_CodBarras.Text, "'", "''") & "%')"
            End If

            If Trim(txt_Nome_Produto.Text) <> "" Then
                Ped_Produto = Ped_Produto & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            End If

            ' Starts the loading indicator, which Loading_Fim closes after the grid is bound.
            Call Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Dados Temporários."
            System.Windows.Forms.Application.DoEvents()

            ' The temporary table is shared and keyed by CD_USUARIO. Deleting only this user's
            ' rows leaves other users' results alone. Without the delete, the insert below would
            ' add to the previous search's rows.
            Texto = "DELETE FROM DBO.TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE CD_USUARIO = " & Codigo_Usuario

            ConexaoBd.CnBanco.Execute(Texto)

            ' Copies the filtered rows from the selection view into the temporary table and stamps
            ' each with the user's code as the first column. Both column lists must stay in the
            ' same order, because the INSERT maps them by position.
            Texto = "INSERT INTO DBO.TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO(CD_USUARIO, " &
                                                                               "         CD_MATERIAL, DS_MATERIAL, CD_GRUPO, CD_SUBGRUPO, CD_MARCA, CD_CODBARRA, CD_INTELIGENTE, CD_IDENTIFICACAO, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, PR_INDICE_VENDA, VL_VENDA_CALCULADO, VL_VENDA)" &
                                                                               "SELECT                                                 " &
                                                                               Codigo_Usuario & ", " &
                                                                               "CD_MATERIAL, DS_MATERIAL, CD_GRUPO, CD_SUBGRUPO, CD_MARCA, CD_CODBARRA, CD_INTELIGENTE, CD_IDENTIFICACAO, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, PR_INDICE_VENDA, VL_VENDA_CALCULADO, VL_VENDA FROM DBO.SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE " & Ped_Produto

            ConexaoBd.CnBanco.Execute(Texto)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            ' Empties the DataSet first, so the grid never shows rows left over from the previous
            ' search.
            Ds_VlVenda_Indice_FrPagto.Clear()

            ' Reads back through a different view of the temporary table, restricted both to this
            ' user and again to the same filter. The table name passed here is the one the
            ' BindingSource looks up next.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND (" & Ped_Produto & ")", Ds_VlVenda_Indice_FrPagto, "SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO", 0)

            Bs_VlVenda_Indice_FrPagto.DataSource = Ds_VlVenda_Indice_FrPagto
            ' If the fill did not create the named table, Tables returns Nothing and this line
            ' throws. The Catch then reports it and the grid keeps its old binding.
            Bs_VlVenda_Indice_FrPagto.DataMember = Ds_VlVenda_Indice_FrPagto.Tables("SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO").TableName
            dgv_VlVenda_Indice_Pagamento.DataSource = Bs_VlVenda_Indice_FrPagto

            Call Loading_Fim(False)

            ' Resets the locals and the status bar. Any exception above skips these resets and
            ' Loading_Fim, and goes straight to Trata_Erros.
            Ped_Produto = String.Empty
            Texto = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filters a typed code list down to the characters the SQL filter accepts, dropping everything
    ''' else without inserting separators. "12, 15;x20" becomes "1215;20", because the comma and
    ''' space vanish and the two codes merge. An empty input returns "".
    ''' </summary>
    Private Function Somente_Codigos(ByVal Valor As String) As String
        Dim Resultado As String = ""
        For Each Caractere As Char In Valor
            If (Caractere >= "0"c AndAlso Caractere <= "9"c) OrElse Caractere = ";"c Then
                Resultado = Resultado & Caractere
            End If
        Next
        Return Resultado
    End Function

    ''' <summary>
    ''' Right-aligns the headers of the three value columns and turns off automatic column
    ''' generation, so binding a DataSet later only fills the columns designed on the grid. The
    ''' column names must exist on the grid, or the first missing one throws and the remaining
    ''' settings are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_CALCULADO_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("PR_INDICE_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_VlVenda_Indice_Pagamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only shows and then clears a status message. Load calls it before Configura_Campos.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares and opens the report in one of two modes. True prints only the selected grid rows,
    ''' and False prints every row of this user's last search. The filter is passed through the
    ''' shared Ds_Formula_Relatorio, which the report form reads.
    ''' </summary>
    Private Sub Relatorio(ByVal X_Selecao_Atual As Boolean)
        Dim X_Estado_Linha As Boolean = False
        Dim X_Linha As Integer = 0
        Try
            ' The shared formula is reset first, so the formula of an earlier print cannot leak
            ' into this one.
            Ds_Formula_Relatorio = ""

            If X_Selecao_Atual = True Then
                ' Builds an OR chain of report-formula equalities on CD_ID. With rows whose CD_ID
                ' is 5 and 9 selected, the result is
                ' "{SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO.CD_ID} = 5 OR
                ' {SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO.CD_ID} = 9".
                For X_Linha = 0 To dgv_VlVenda_Indice_Pagamento.RowCount - 1
                    If dgv_VlVenda_Indice_Pagamento.Rows(X_Linha).Selected = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                        System.Windows.Forms.Application.DoEvents()

                        If Ds_Formula_Relatorio = "" Then
                            Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO.CD_ID} = " & dgv_VlVenda_Indice_Pagamento.Rows(X_Linha).Cells("CD_ID").Value
                        Else
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO.CD_ID} = " & dgv_VlVenda_Indice_Pagamento.Rows(X_Linha).Cells("CD_ID").Value
                        End If
                    End If
                Next
            Else
                ' The full mode filters only by user code. The temporary table holds just this
                ' user's latest search, so that amounts to everything the last search returned.
                Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO.CD_USUARIO} = " & Codigo_Usuario
            End If

            ' The formula is empty only in selection mode with no row selected. In that case a
            ' message is shown and nothing opens.
            If Trim(Ds_Formula_Relatorio) = "" Then
                MsgBox("Nenhum Registro Selecionado a Imprimir.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' A second pass records whether any row is selected. The full mode skips that
            ' requirement in the condition below, so it prints even with nothing selected.
            For X_Linha = 0 To dgv_VlVenda_Indice_Pagamento.RowCount - 1
                If dgv_VlVenda_Indice_Pagamento.Rows(X_Linha).Selected = True Then
                    X_Estado_Linha = True
                End If
            Next

            If X_Estado_Linha = True Or X_Selecao_Atual = False Then
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                System.Windows.Forms.Application.DoEvents()

                ' frm_Chamou records which form requested the report before the print settings and
                ' report forms open.
                frm_Chamou = Me.Name

                ' Opens the print settings form first, then Centra_Relatorio with the layout file
                ' name, the report title and the window caption.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                Call Centra_Relatorio("rel_Forma_Pagamento_Indices.lay", "CONSULTA INDICES - FORMA PAGAMENTO.",
                                      "Consulta Indices - Forma Pagamento", Nothing, "", 0)
            Else
                MsgBox("Nenhum Registro a Imprimir.",
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Indices_Venda_Forma_Pagto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Handles the three function keys whose codes are held in Cd_Pesquisar, Cd_InfoTab and
    ''' Cd_Sair, and only when Shift is not held. e.Handled stays False, so other handlers still see
    ''' the key.
    ''' </summary>
    Private Sub frm_Consulta_Indices_Venda_Forma_Pagto_Financeiros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' The search only runs when the selected tab's caption equals this exact literal,
                ' accent included. Renaming the tab silently disables the search key, and the same
                ' literal is repeated in every handler that starts a search.
                Dim st_Nome_Tab As String = tab_Principal.SelectedTab.Text

                Select Case st_Nome_Tab
                    Case "Valor Venda/Indíce Fr. Pagto."
                        Call Get_Valor_Indice_Forma_Pagamento()
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Opens the table information screen for this form. Exit Sub keeps the same key
                ' from also reaching the exit check below.
                Call Informacao_Tabelas(Me, "", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through Close, so the form's closing events still fire.
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Indices_Venda_Forma_Pagto_Financeiros_KeyPress(ByVal sender As Object,
                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is handed to Enter_Tab along with the form.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Consulta_Indices_Venda_Forma_Pagto_Financeiros_Load(ByVal sender As Object,
                                 ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Formata_Campos runs before Configura_Campos on load. The payment-method flag below
            ' is read before any field can be validated.
            Call Formata_Campos()
            Call Configura_Campos(Me)

            ' Reads the system-wide X_VALIDAR_CLIENTES_FILIAL setting. It decides which query
            ' txt_FrPagto_Validating uses to look up a payment method.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Set from the system configuration in Shown. It enables the second, linked-identification
    ''' lookup in txt_Produto_Validating and the extra condition in the identification-code filter
    ''' of the search.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Exibir_Produto_Inativo As Boolean = True
    ''' <summary>
    ''' Runs once the form is visible, so the permission check, menu hints, header alignment and
    ''' images all apply to the displayed controls. Carrega_Configuracoes_Formulario is called both
    ''' before and after the system configuration is read.
    ''' </summary>
    Private Sub frm_Consulta_Indices_Venda_Forma_Pagto_Financeiros_Shown(ByVal sender As Object,
                                   ByVal e As System.EventArgs) Handles Me.Shown
        Dim Ds_Config As DataSet
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Ds_Config = New DataSet
            ' The DataSet created on the line above is replaced at once by the one
            ' Get_Configuracoes_Padrao_Sistema returns.
            Ds_Config = Get_Configuracoes_Padrao_Sistema()
            ' Both checks keep the row access from throwing when the configuration query returns
            ' no table or no row. The flags then keep their field defaults.
            If Ds_Config.Tables.Count > 0 Then
                If Ds_Config.Tables(0).Rows.Count > 0 Then
                    ' The column value goes through ToString and an implicit conversion to
                    ' Boolean. A NULL gives "", the conversion throws, the Catch is reached, and
                    ' the last Carrega_Configuracoes_Formulario call is skipped.
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Config.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    X_Exibir_Produto_Inativo = Ds_Config.Tables(0).Rows(0).Item("X_EXIBIR_PRODUTO_INATIVO_CONSULTA_ESTOQUE").ToString
                End If
            End If
            Call Carrega_Configuracoes_Formulario(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The click doesn't call the search directly. It sends the search key, so the click
            ' follows the same path as pressing the key, including the tab-caption check in the
            ' form's KeyDown. SendKeys needs named keys in braces.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key, so closing follows the same path as the keyboard shortcut in the
            ' form's KeyDown.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' The clear button passes the whole form to Type_Cast.
            Call Type_Cast(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' ComFocus receives the hint text shown while the product box has focus. SemFocus pairs
        ' with it on LostFocus.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    ''' <summary>
    ''' Three key actions on the product box: the lookup key opens the material search, and PageDown
    ''' or PageUp step the code by one. Each step revalidates and searches.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Dim X_Codigo As Long
        Try
            ' Cd_Campo_Pesq is the shared lookup key. Every code box on this form routes it to its
            ' own lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

            X_Codigo = 0
            If IsNumeric(txt_Produto.Text) = True Then
                ' Stepping example: with "41" in the box, PageDown writes 42, runs the validation
                ' for 42, then searches. From 1, PageUp writes 0, which the validation then checks
                ' like any other code.
                If e.KeyCode = Keys.PageDown Then
                    X_Codigo = txt_Produto.Text
                    If X_Codigo >= 1 Then
                        X_Codigo = X_Codigo + 1
                        txt_Produto.Text = X_Codigo

                        Dim e_Valida = New System.ComponentModel.CancelEventArgs()
                        ' The Validating handler is called by hand with a new CancelEventArgs, so
                        ' its Cancel result is never read here. The search below still runs, and
                        ' its ErrorProvider check stops it if the new code was not found.
                        Call txt_Produto_Validating(Me, e_Valida)

                        Call Get_Valor_Indice_Forma_Pagamento()
                    End If
                End If
                If e.KeyCode = Keys.PageUp Then
                    X_Codigo = txt_Produto.Text
                    If X_Codigo >= 1 Then
                        X_Codigo = X_Codigo - 1
                        txt_Produto.Text = X_Codigo

                        Dim e_Valida = New System.ComponentModel.CancelEventArgs()
                        Call txt_Produto_Validating(Me, e_Valida)

                        Call Get_Valor_Indice_Forma_Pagamento()
                    End If
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        Try
            ' Letras may replace the typed character before it reaches the box.
            e.KeyChar = Letras(e.KeyChar, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves what was typed into a material. A number is matched against material code, barcode
    ''' or identification code. Other non-empty text opens the material search form, and an empty
    ''' box clears the description.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Dim Texto As String
        Dim tab_Geral As ADODB.Recordset
        Dim Cd_Filial_Logada As String
        Try
            ' When the box holds txt_DescCampo, validation is skipped.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                System.Windows.Forms.Application.DoEvents()

                ' The logged branch code is copied once for the filial filter below.
                Cd_Filial_Logada = Codigo_Filial
                tab_Geral = New ADODB.Recordset
                Texto = ""

                With tab_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' When X_Controlar_Estoque_Servicos is False, the extra X_SERVICO = 0 condition
                ' excludes services. Otherwise services are found too.
                If X_Controlar_Estoque_Servicos = False Then
                    ' The branch filter accepts materials with no branch, the exact branch, or the
                    ' branch inside a semicolon list at its end, start or middle. For branch "2"
                    ' it matches "2", "1;2", "2;5" and "1;2;5" but not "12" or "22;5".
                    Texto = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI FROM DBO.SEL_MATERIAIS " &
                            "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" &
                            " AND (X_ATIVO = 1)" &
                            " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Cd_Filial_Logada & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial_Logada & "' OR CD_FILIAL_MATERIAL LIKE '" & Cd_Filial_Logada & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial_Logada & ";%')" &
                            " ORDER BY CASE WHEN CD_IDENTIFICACAO = '" & txt_Produto.Text & "' THEN CD_MATERIAL END"
                Else
                    Texto = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, AL_IPI FROM DBO.SEL_MATERIAIS " &
                            "WHERE(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" &
                            " AND (X_ATIVO = 1)" &
                            " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Cd_Filial_Logada & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial_Logada & "' OR CD_FILIAL_MATERIAL LIKE '" & Cd_Filial_Logada & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial_Logada & ";%')" &
                            " ORDER BY CASE WHEN CD_IDENTIFICACAO = '" & txt_Produto.Text & "' THEN CD_MATERIAL END"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                Texto = ""

                ' The second lookup, which adds the linked identification codes from
                ' Get_Materiais_Codigo_Identificacao, runs only when the flag is set and the first
                ' lookup found nothing.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                    If tab_Geral.RecordCount = 0 Then
                        ' The recordset must be closed before it is opened again with the new
                        ' query. State 1 is ADO's open state.
                        If tab_Geral.State = 1 Then
                            tab_Geral.Close()
                        End If

                        If X_Controlar_Estoque_Servicos = False Then
                            Texto = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS " &
                                    "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" &
                                    " AND (X_ATIVO = 1)" &
                                    " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        Else
                            Texto = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS " &
                                    "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" &
                                    " AND (X_ATIVO = 1)" &
                                    " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                        Texto = ""
                    End If
                End If

                ' Not found: the error icon is shown and e.Cancel keeps focus in the box. The
                ' search's ErrorProvider check also blocks searching until the code is fixed.
                If tab_Geral.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    ' The typed value, which may have been a barcode or identification code, is
                    ' replaced by the material code. The search filter on CD_MATERIAL then uses
                    ' the real code.
                    txt_Produto.Text = tab_Geral!CD_MATERIAL
                    lbl_Produto.Text = tab_Geral!DS_MATERIAL

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    ' A found product starts the search automatically, but only on the
                    ' payment-method tab.
                    Dim st_Nome_Tab As String = tab_Principal.SelectedTab.Text

                    Select Case st_Nome_Tab
                        Case "Valor Venda/Indíce Fr. Pagto."
                            nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                            Call Get_Valor_Indice_Forma_Pagamento()
                    End Select
                End If

                ' The recordset is closed here only on the numeric path. The non-numeric path
                ' below never creates one.
                tab_Geral.Close()
                tab_Geral = Nothing
            Else
                ' After Centra_Pesquisa returns, the box is checked again. A blank box clears the
                ' label and the error, and anything else starts the search.
                If txt_Produto.Text <> "" Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    If Trim(txt_Produto.Text) = "" Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Dim st_Nome_Tab As String = tab_Principal.SelectedTab.Text

                        Select Case st_Nome_Tab
                            Case "Valor Venda/Indíce Fr. Pagto."
                                nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                                Call Get_Valor_Indice_Forma_Pagamento()
                        End Select
                    End If
                Else
                    ' An empty box clears the description and any error, so an empty product never
                    ' blocks the search.
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the material search form opens.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CodBarras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodBarras.GotFocus
        Call ComFocus(Me, txt_CodBarras, "Código de Barras do Material.", 0)
    End Sub

    Private Sub txt_CodBarras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodBarras.KeyPress
        ' Barcode keystrokes go through Letras, as the other text filters do.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodBarras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodBarras.LostFocus
        Call SemFocus(Me, txt_CodBarras, 1)
    End Sub

    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.GotFocus
        Call ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.LostFocus
        Call SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub

    Private Sub btn_Cotacao_Compra_Click(sender As Object, e As EventArgs) Handles btn_Cotacao_Compra.Click
        ' Opens the purchase quotation form as an MDI child of the main form.
        Call CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
    End Sub

    ''' <summary>
    ''' Clicking the tab rebinds nav_Bar, shows the payment-method panel and runs a search at once.
    ''' Habilita_Impressao is then called, which sets both print buttons to disabled.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click
        Try
            Dim st_Nome_Tab As String = tab_Principal.SelectedTab.Text

            Select Case st_Nome_Tab
                Case "Valor Venda/Indíce Fr. Pagto."
                    nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                    pnl_FrPagto.Visible = True
                    Call Get_Valor_Indice_Forma_Pagamento()
            End Select
            Call Habilita_Impressao()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Habilita_Impressao()
        Try
            btn_Imprimir_Pesquisados.Enabled = False
            btn_Imprimir_Selecionados.Enabled = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The typed character is converted to its code, passed through Numeros and converted back,
        ' so Numeros decides which character reaches the group box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a numeric group code against active groups only. An inactive or unknown code raises
    ''' the error and keeps focus, and non-numeric text just clears the label and error.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Dim Texto As String
        Dim tab_Geral As ADODB.Recordset
        Try
            ' Same txt_DescCampo skip as in the product validation.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                System.Windows.Forms.Application.DoEvents()

                tab_Geral = New ADODB.Recordset
                With tab_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only active groups (X_ATIVO = 1) are accepted, so an inactive group's code is
                ' reported as not found.
                Texto = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                Texto = ""

                ' A zero count marks the field, so Get_Valor_Indice_Forma_Pagamento refuses to run
                ' until the group is fixed or cleared.
                If tab_Geral.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Grupo.Text = tab_Geral!DS_GRUPO

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If

                tab_Geral.Close()
                tab_Geral = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Me.Name
            ' Opens the group search form after naming this form in frm_Nome.
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Subgroup keystrokes go through NumerosP, while group, brand and payment method use
        ' Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the group check, against active subgroups. Unlike the product box, a found
    ''' subgroup does not start a search.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Dim Texto As String
        Dim tab_Geral As ADODB.Recordset
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                tab_Geral = New ADODB.Recordset
                With tab_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed text is inserted into the query unquoted as a number, which IsNumeric
                ' above allows through.
                Texto = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                Texto = ""

                If tab_Geral.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_SubGrupo.Text = tab_Geral!DS_SUBGRUPO

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                End If

                tab_Geral.Close()
                tab_Geral = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks a numeric brand code against active brands. Found shows its name, not found flags the
    ''' field and keeps focus.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Dim Texto As String
        Dim tab_Geral As ADODB.Recordset
        Try
            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Marca.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                System.Windows.Forms.Application.DoEvents()

                tab_Geral = New ADODB.Recordset
                With tab_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only DS_MARCA is selected, because the handler needs nothing else from the row.
                Texto = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                Texto = ""

                If tab_Geral.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Marca.Text = tab_Geral!DS_MARCA

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If

                tab_Geral.Close()
                tab_Geral = Nothing
            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try
            ' This call and the payment method lookup both open frm_PesqPadrao from this form, and
            ' the suffix on frm_Nome is what differs between them.
            frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.GotFocus
        Call ComFocus(Me, txt_Nome_Produto, "Nome do Material.", 0)
    End Sub

    ''' <summary>
    ''' The name filter has no Validating handler, so Enter in this box is what runs a search after
    ''' typing a name.
    ''' </summary>
    Private Sub txt_Nome_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Nome_Produto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Dim st_Nome_Tab As String = tab_Principal.SelectedTab.Text

                Select Case st_Nome_Tab
                    Case "Valor Venda/Indíce Fr. Pagto."
                        nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                        Call Get_Valor_Indice_Forma_Pagamento()
                End Select
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.LostFocus
        Call SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

    Private Sub txt_NrCod_Inteligente_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCod_Inteligente.GotFocus
        Call ComFocus(Me, txt_NrCod_Inteligente, "Código Inteligente do Material.", 0)
    End Sub

    Private Sub txt_NrCod_Inteligente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCod_Inteligente.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrCod_Inteligente_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCod_Inteligente.LostFocus
        Call SemFocus(Me, txt_NrCod_Inteligente, 1)
    End Sub

    Private Sub btn_Imprimir_Selecionados_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Selecionados.Click
        ' Prints only the rows selected in the grid.
        Call Relatorio(True)
    End Sub

    Private Sub btn_Imprimir_Pesquisados_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Pesquisados.Click
        ' Prints every row of the user's last search.
        Call Relatorio(False)
    End Sub

    ''' <summary>
    ''' Loaded in the form's Load handler. When True, the payment method lookup query comes from
    ''' Funcoes.ValidarFiliaisFormaPagamento instead of the plain active-method query.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a numeric payment method code. Found shows its description, not found flags the field
    ''' and cancels the focus change, and non-numeric text clears both.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim Texto As String
        Dim tab_Geral As ADODB.Recordset
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                tab_Geral = New ADODB.Recordset
                With tab_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    ' The query text built here must return a DS_FORMA_PAGAMENTO column, because
                    ' the found branch below reads that field by name.
                    Texto = Funcoes.ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                Else
                    ' Without branch validation, any active payment method with this code is
                    ' accepted.
                    Texto = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tab_Geral, Texto)
                Texto = ""
                ' A zero count marks the field, and the search then stops at its ErrorProvider
                ' check until the code is corrected or cleared.
                If tab_Geral.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = tab_Geral!DS_FORMA_PAGAMENTO

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                tab_Geral.Close()
                tab_Geral = Nothing
            Else
                lbl_FrPagto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix is what separates this call from the brand lookup in frm_Nome
            ' when frm_PesqPadrao opens.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
End Class
