' Runs a delivery check for point-of-sale receipts. The operator enters a printer code and a
' receipt number. Get_Cupom copies that receipt's items into the permanent control table once,
' then rebuilds the current user's temporary table with the items not yet delivered. Carrega_Grid
' and Carrega_Grid_Entregues show the pending and delivered grids. Items are marked by checkbox,
' by the all/none buttons, by typing or scanning product codes, or by importing a collector text
' file that replays product validation once per unit. Gerar Arquivo saves the checkboxes and asks
' for confirmation, and Entregar_Produtos then requires authorization before flagging the items
' delivered and reloading.
Imports ADODB


Public Class frm_PDV_Conferencia_Entrega
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and closed in FormClosed, so it stays open for
    ''' the life of the form.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Holds the current user's rows of TMP_PDV_ITENS_CONTROLE_ENTREGA for the pending grid.
    ''' Carrega_Grid clears and refills it on every reload, and Bs_Titulos binds it to both
    ''' dgv_Produtos and nav_Bar.
    ''' </summary>
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds the delivered rows of the current receipt and printer. Carrega_Grid_Entregues clears
    ''' and refills it, and Bs_Titulos_Entregue binds it to dgv_Produtos_Entregues.
    ''' </summary>
    Dim Ds_Titulos_Entregue As New DataSet
    Dim Bs_Titulos_Entregue As New BindingSource
    Dim Dt_Adapter_Entregue As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Loaded from the system default configuration during Load. When True and a product lookup
    ''' finds nothing, txt_Produto_Validating retries the lookup with the extra conditions from
    ''' Get_Materiais_Codigo_Identificacao.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Loaded from the user configuration flag X_CONFERENCIA_PRODUTOS_NF_VENDA. It decides whether
    ''' the collector columns are visible and whether Carrega_Grid colors each row by its collector
    ''' count.
    ''' </summary>
    Private X_Conferencia As Boolean = False
    Private Linha_Atual As Integer
    Private Ds_Observacoes As String

#Region "Rotinas"

    ''' <summary>
    ''' Takes each toolbar icon by position from the main form's shared image list. If an index is
    ''' outside the list, an exception is raised and reported through Trata_Erros, and the buttons
    ''' after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images(130)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Checks the permission view for this form and the current user, and marks the caption
    ''' read-only when the include, delete and alter flags are all False. Load calls
    ''' Get_Permissao_Usuario instead of this routine.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

        'Verifica Permissões de Usuario
        frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
        Application.DoEvents()

        ' A client-side cursor is set before opening, so the recordset is read into memory and its
        ' fields can be read after the query.
        With TbPermissoes
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        ' Permission rows are matched on the form's Name together with the user code, so renaming
        ' the form changes which rows apply.
        Dim Sql_Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_Comando)
        Sql_Comando = String.Empty

        ' Only the first returned row is read. If the query returns no rows, reading a field
        ' raises an error, which the Catch below reports.
        If ((TbPermissoes("X_INCLUIR").Value = False) And (TbPermissoes("X_EXCLUIR").Value = False) And (TbPermissoes("X_ALTERAR").Value = False)) Then
            Me.Text = Me.Text + " - SOMENTE LEITURA"
        End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function
    ''' <summary>
    ''' Reloads the pending grid from the current user's temporary rows. When conference mode is on,
    ''' it also recolors every row, so every caller that changes the temporary table calls it again
    ''' afterwards.
    ''' </summary>
    Private Sub Carrega_Grid()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            Application.DoEvents()
            Loading_Inicia(False)

        ' Clearing first keeps the refill from mixing in rows from an earlier load.
        ds_Titulos.Clear()

        Set_Data_Pesquisa("SELECT * FROM DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO = " & Codigo_Usuario, Ds_Titulos, "DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA", 0)

            Bs_Titulos.DataSource = Ds_Titulos
            ' The table name must match the name used in the fill call above. Otherwise Tables
            ' returns Nothing and reading TableName raises.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA").TableName
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Produtos.DataSource = Bs_Titulos

            ' Row colors are set after binding because rebinding rebuilds the grid rows. A row
            ' turns green only when it is checked and its collector quantity equals the receipt
            ' quantity. For example, checked with 3 of 3 is green, while checked with 2 of 3, or
            ' any unchecked row, is MistyRose.
            If X_Conferencia Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect
                Dim corLinha As Color = ColorTranslator.FromHtml("#D2FAD9")
                For index As Long = 0 To dgv_Produtos.RowCount - 1
                    If dgv_Produtos.Rows(index).Cells("X_GERAR").Value = True Then
                        If dgv_Produtos.Rows(index).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(index).Cells("NR_QUANTIDADE").Value Then
                            dgv_Produtos.Rows(index).DefaultCellStyle.BackColor = corLinha
                        Else
                            dgv_Produtos.Rows(index).DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    Else
                        dgv_Produtos.Rows(index).DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                Next
            End If
            Loading_Fim(False)

            Dim Sql_Comando As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Shows the items of the current receipt and printer whose control rows have X_ENTREGUE = 1,
    ''' which is the flag set by Entregar_Produtos.
    ''' </summary>
    Private Sub Carrega_Grid_Entregues()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos Entregue."
            Application.DoEvents()
            Loading_Inicia(False)

            ' The dataset is cleared before the numeric checks, so a blank or non-numeric receipt
            ' or printer leaves the delivered grid empty instead of showing the previous receipt.
            ds_Titulos_Entregue.Clear()

            ' Both values are joined into the SQL without quotes, so the query only runs when both
            ' fields hold numbers.
            If Not IsNumeric(txt_NrCupom.Text) Then
                Loading_Fim(False)
                Exit Sub
            End If

            If Not IsNumeric(txt_Impressora.Text) Then
                Loading_Fim(False)
                Exit Sub
            End If

            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_PDV_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 1 AND NR_CUPOM_FISCAL = " & txt_NrCupom.Text & " AND CD_IMPRESSORA = " & txt_Impressora.Text, Ds_Titulos_Entregue, "DBO.SEL_PDV_ITENS_CONTROLE_ENTREGA", 0)

            Bs_Titulos_Entregue.DataSource = Ds_Titulos_Entregue
            Bs_Titulos_Entregue.DataMember = Ds_Titulos_Entregue.Tables("DBO.SEL_PDV_ITENS_CONTROLE_ENTREGA").TableName
            dgv_Produtos_Entregues.DataSource = Bs_Titulos_Entregue

            Loading_Fim(False)

            Dim Sql_Comando As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Main load path, called from the receipt validation, the receipt search button, the search
    ''' key and the end of a delivery. It validates both fields, creates the receipt's control rows
    ''' if none exist yet, rebuilds the per-user temporary table from the still-undelivered items,
    ''' and then reloads both grids.
    ''' </summary>
    Public Sub Get_Cupom()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            ' Clears any earlier error on the receipt field so that only the checks below decide
            ' whether the form can proceed.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_NrCupom.Text) Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "O Número do Cupom Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsNumeric(txt_Impressora.Text) Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora PDV é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' If Verifica_ErrorProvider reports an error still flagged on the form, nothing is
            ' written to the database and focus goes to the flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Base filter for the item view: status 2 and a positive receipt total. For receipt
            ' 123 on printer 4, the two additions below give "(CD_STATUS  = 2) AND (VL_TOTAL_CUPOM
            ' > 0) AND (NR_CUPOM_FISCAL =123) AND (CD_IMPRESSORA =4)".
            Dim Sql_Where As String = "(CD_STATUS  = 2) AND (VL_TOTAL_CUPOM > 0)"

            If IsNumeric(txt_NrCupom.Text) Then
                Sql_Where = Sql_Where + " AND (NR_CUPOM_FISCAL =" + txt_NrCupom.Text + ")"
            End If

            If IsNumeric(txt_Impressora.Text) Then
                Sql_Where = Sql_Where + " AND (CD_IMPRESSORA =" + txt_Impressora.Text + ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens Gravados."
            Application.DoEvents()

            'Verifica se existem itens já gravados
            If Busca_Count("TBL_PDV_ITENS_CONTROLE_ENTREGA", "NR_CUPOM_FISCAL = " + txt_NrCupom.Text + " AND CD_IMPRESSORA = " + txt_Impressora.Text) <= 0 Then
                'Grava itens do cupom
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                ' The insert below copies the receipt's items only when the count is zero. A
                ' receipt already checked keeps its rows and their delivery flags, and running it
                ' again does not create duplicates. The view's CD_ID is stored as CD_ID_ITEM.
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO DBO.TBL_PDV_ITENS_CONTROLE_ENTREGA (CD_PDV, NR_CUPOM_FISCAL, CD_IMPRESSORA, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, " &
                                    "    CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                "SELECT                                          CD_PDV, NR_CUPOM_FISCAL, CD_IMPRESSORA, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_PDV_ITENS WHERE " & Sql_Where)
            End If

            ' This narrowing comes after the insert, which needs every item of the receipt. It
            ' limits the temporary table to items whose control row still has X_ENTREGUE = 0, so
            ' delivered items drop out of the pending grid.
            If IsNumeric(txt_NrCupom.Text) Then
                Sql_Where = Sql_Where & " AND (CD_ID IN (SELECT CD_ID_ITEM FROM DBO.TBL_PDV_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 0 AND NR_CUPOM_FISCAL =" + txt_NrCupom.Text + " AND CD_IMPRESSORA = " + txt_Impressora.Text + "))"
            End If

            ' The current user's temporary rows are deleted and rebuilt on every search, so
            ' checkbox and collector counts from the previous search are discarded. Rows of other
            ' users, keyed by CD_USUARIO, are left alone.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            'Limpa tabela temporária
            CnBanco.Execute("DELETE FROM DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO  = " & Codigo_Usuario)

            ' This insert does not copy receipt or printer columns into the temporary rows. Later
            ' updates find these rows by CD_ID_ITEM or CD_MATERIAL together with CD_USUARIO.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()

            'Gera tabela temporária
            CnBanco.Execute("INSERT INTO DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA (CD_PDV, CD_ID_ITEM, CD_ITEM, CD_MATERIAL, " &
                                "    CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                            "SELECT                                          CD_PDV, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_PDV_ITENS WHERE " & Sql_Where)

            ' The pending grid is loaded first, so its row colors reflect the freshly rebuilt
            ' table, and then the delivered grid is loaded for the same receipt.
            Carrega_Grid()

            Carrega_Grid_Entregues()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Marks every checked row of the pending grid as delivered. It stops without changes when the
    ''' grid is empty, when nothing is checked, or when authorization is refused.
    ''' </summary>
    Public Sub Entregar_Produtos()
        Try

            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim Tem_Produto_Selecionado As Boolean = False
            For i As Integer = 0 To dgv_Produtos.RowCount - 1 Step 1
                If dgv_Produtos.Rows(i).Cells("X_GERAR").Value = True Then
                    Tem_Produto_Selecionado = True
                End If
            Next
            If Not Tem_Produto_Selecionado Then
                MsgBox("Nenhum Produto do Cupom foi Selecionado para Entrega.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou tells the authorization form which form opened it. X_Autorizou_Credito is
            ' read right after the call, so this relies on the authorization form having closed
            ' and set that flag.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If Not X_Autorizou_Credito Then
                MsgBox("Entrega não Autorizada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Each checked row updates its control row by CD_ID_ITEM alone, recording the
            ' delivering user and the database server's time from GETDATE.
            For i As Integer = 0 To dgv_Produtos.RowCount - 1 Step 1
                If dgv_Produtos.Rows(i).Cells("X_GERAR").Value = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega do Produto."
                    Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS_CONTROLE_ENTREGA " &
                                        "SET CD_USUARIO_ENTREGOU = " & Codigo_Usuario & ", " &
                                        "DT_ENTREGA = GETDATE(), " &
                                        "X_ENTREGUE = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(i).Cells("CD_ID_ITEM").Value)

                End If
            Next

            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("ENTREGA DOS PRODUTOS REALIZADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
            ' Running Get_Cupom again rebuilds the temporary table without the delivered items, so
            ' they move from the pending grid to the delivered grid.
            Get_Cupom()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns headers of the designer columns by name, and a missing column name raises. Turning
    ''' off AutoGenerateColumns makes data binding fill only the columns defined at design time
    ''' instead of adding one column per data field. Load calls this before any data is bound.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

        dgv_Produtos.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv_Produtos.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv_Produtos.Columns.Item("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgv_Produtos.Columns.Item("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dgv_Produtos_Entregues.Columns.Item("CD_ITEM_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dgv_Produtos_Entregues.Columns.Item("DS_UNIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dgv_Produtos_Entregues.Columns.Item("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dgv_Produtos_Entregues.Columns.Item("NR_QUANTIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        dgv_Produtos.AutoGenerateColumns = False
        Dgv_Produtos_Entregues.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Needs at least one row in either grid. The print settings form opens first, then the report
    ''' is filtered by the PDV code of the current pending row, or of the current delivered row when
    ''' the pending grid is empty. For example, CD_PDV 57 gives
    ''' "{SEL_PDV_ITENS_CONTROLE_ENTREGA.CD_PDV} = 57".
    ''' </summary>
    Private Sub Relatorio()

        Try

        If (dgv_Produtos.RowCount <= 0) And (dgv_Produtos_Entregues.RowCount <= 0) Then
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
        Application.DoEvents()

        frm_Chamou = Me.Name

        Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

        If dgv_Produtos.RowCount > 0 Then
            Ds_Formula_Relatorio = "{SEL_PDV_ITENS_CONTROLE_ENTREGA.CD_PDV} = " & dgv_Produtos.CurrentRow.Cells("CD_PDV").Value
        Else
            Ds_Formula_Relatorio = "{SEL_PDV_ITENS_CONTROLE_ENTREGA.CD_PDV} = " & dgv_Produtos_Entregues.CurrentRow.Cells("CD_PDV_ENTREGUE").Value
        End If

        Centra_Relatorio("rel_PDV_Conferencia_Entrega.lay", "CONFERÊNCIA DE ENTREGA.", "Relatório de Conferência de Entrega", Nothing, "", 0)
        frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Form"
    Private Sub frm_PDV_Conferencia_Entrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' State 1 is the ADODB open state. Close is called only when the recordset is open,
        ' because closing a closed recordset raises an error.
        If TbPermissoes.State = 1 Then TbPermissoes.Close()
        TbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' The toolbar buttons send these same keys through SendKeys, so a keyboard shortcut and its
    ''' button run the same code. The search key only loads a receipt while the "Relação de
    ''' Produtos" tab is selected.
    ''' </summary>
    Private Sub frm_PDV_Conferencia_Entrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If (e.KeyCode = Cd_Pesquisar) And ((e.Shift = False)) Then
                e.Handled = False
                Dim Texto As String = tab_Principal.SelectedTab.Text
                If Texto = "Relação de Produtos" Then
                    Get_Cupom()
                End If
            End If

            If (e.KeyCode = Cd_InfoTab) And ((e.Shift = False)) Then
                e.Handled = False
                Informacao_Tabelas(Me, "TMP_PDV_ITENS_CONTROLE_ENTREGA", "")
                Exit Sub
            End If

            If (e.KeyCode = Cd_Imprimir) And ((e.Shift = False)) Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Sair) And ((e.Shift = False)) Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_PDV_Conferencia_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Setup order is permissions, menu tips, header alignment, configuration flags, collector
    ''' column visibility, images and then the saved form settings. Exceptions at any step are
    ''' reported, and the remaining steps are skipped.
    ''' </summary>
    Private Sub frm_PDV_Conferencia_Entrega_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()

            Dim ds As New DataSet
            ds = Get_Configuracoes_Padrao_Sistema()
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' The ToString of the configuration column is converted to Boolean on
                    ' assignment, so "True" or "False" sets the flag. Any other text raises an
                    ' error, which is reported through Trata_Erros.
                    X_Pesquisa_Cod_Identificacao_Vinculado = ds.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString

                End If
            End If

            Dim ds_config As New DataSet
            ds_config = Get_Configuracoes_Usuario()
            If ds_config.Tables.Count > 0 Then
                If ds_config.Tables(0).Rows.Count > 0 Then
                    X_Conferencia = ds_config.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString
                End If
            End If

            ' The collector quantity, difference and clear-button columns only apply in conference
            ' mode, so they are hidden otherwise.
            If X_Conferencia Then
                dgv_Produtos.Columns.Item("NR_QUANTIDADE_DIFERENCA").Visible = True
                dgv_Produtos.Columns.Item("NR_QUANTIDADE_COLETOR").Visible = True
                dgv_Produtos.Columns.Item("BTN_LIMPAR_QTC").Visible = True
            Else
                dgv_Produtos.Columns.Item("NR_QUANTIDADE_DIFERENCA").Visible = False
                dgv_Produtos.Columns.Item("NR_QUANTIDADE_COLETOR").Visible = False
                dgv_Produtos.Columns.Item("BTN_LIMPAR_QTC").Visible = False
            End If

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            ' The quantity label and the conference panel stay hidden until a scanned product that
            ' is not on the receipt shows the panel.
            lbl_NrQuantidade.Visible = False
            pnlConferencia.Visible = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_PDV_Conferencia_Entrega_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

        ' Carrega_Configuracoes_Formulario already ran in Load. It runs again once the form is
        ' visible, before the window is maximized.
        Call Carrega_Configuracoes_Formulario(Me)
        Formata_Campos()
        Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "dgv_produtos"

    ''' <summary>
    ''' The clear button resets one item. Its control row goes back to undelivered, with the user
    ''' and date emptied, and its temporary collector count is set to 0. For example, an item with 3
    ''' of 3 scanned returns to 0 of 3 and, in conference mode, turns MistyRose after the reload.
    ''' </summary>
    Private Sub dgv_Produtos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick
        If dgv_Produtos.Columns(e.ColumnIndex).Name = "BTN_LIMPAR_QTC" Then
            Dim cd_Id_Item As Long = 0
            If IsNumeric(dgv_Produtos.Rows(e.RowIndex).Cells("CD_ID_ITEM").Value) Then
                cd_Id_Item = dgv_Produtos.Rows(e.RowIndex).Cells("CD_ID_ITEM").Value
                ' The control table update also filters on the receipt number, which is joined
                ' without quotes and so needs a numeric receipt field.
                CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS_CONTROLE_ENTREGA SET X_ENTREGUE = 0, CD_USUARIO_ENTREGOU = NULL, DT_ENTREGA = NULL WHERE CD_ID_ITEM = " & Cd_Id_Item & " AND NR_CUPOM_FISCAL = " & txt_NrCupom.Text)
                CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_COLETOR = 0 WHERE CD_ID_ITEM = " & Cd_Id_Item & " AND CD_USUARIO = " & Codigo_Usuario)
                cd_Id_Item = 0
            End If
            Carrega_Grid()
        End If
    End Sub

#End Region
#Region "Botões"
    Private Sub btn_Limpar_Qtd_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' SendKeys sends the key name for Cd_Pesquisar in brace syntax, so the form's KeyDown handler
    ''' runs the search exactly as the keyboard would.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try

        Type_Cast(Me)
        Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Confirms and carries out delivery of the checked rows. Any pending checkbox edit is first
    ''' committed and written to the temporary table, then both grids reload, and Entregar_Produtos
    ''' runs only if a checked row remains and the user confirms.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Gerar_Arquivo.Click

        Try

        If dgv_Produtos.RowCount <= 0 Then
            Exit Sub
        End If

        Dim Tem_Produto_Selecionado As Boolean = False
        If dgv_Produtos.RowCount <= 0 Then
            Exit Sub
        ElseIf dgv_Produtos.IsCurrentCellDirty Or ds_Titulos.HasChanges Then

            ' A checkbox click stays in the cell's edit state until committed. Without EndEdit,
            ' the value of the last clicked box would not be seen by the loop below.
            dgv_Produtos.EndEdit()

            Dim Cb_Builder As New OleDb.OleDbCommandBuilder(Dt_Adapter)
            ds_Titulos.Tables(0).GetChanges()

            Dim Linha As Integer = 0

            For index As Integer = 0 To dgv_Produtos.RowCount - 1 Step 1

                ' Convert.ToInt32 turns the checkbox Boolean into 1 or 0 for the bit column.
                ' Without this write, the reload below would overwrite the grid's checkboxes with
                ' the stored values.
                CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = " & Convert.ToInt32(dgv_Produtos.Rows(index).Cells("X_GERAR").Value) & " WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(index).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)

            Next index

        End If

        ' Reloading before the check means the selection test reads the values just stored in the
        ' temporary table, not unsaved grid state.
        Carrega_Grid()
        Carrega_Grid_Entregues()

        For index As Integer = 0 To dgv_Produtos.RowCount - 1 Step 1
            If dgv_Produtos.Rows(index).Cells("X_GERAR").Value = True Then
                Tem_Produto_Selecionado = True
            End If
        Next index

        If Not Tem_Produto_Selecionado Then
            Exit Sub
        End If

        If MsgBox("Confirmar Entrega do Produtos Selecionados?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
            Exit Sub
        End If

        SendKeys.Send("{TAB}")

        Entregar_Produtos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets or clears X_GERAR on every temporary row of the current user in one statement, then
    ''' reloads, so the grid shows the stored state and conference colors are recomputed.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)
            Carrega_Grid()
            Carrega_Grid_Entregues()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)
            Carrega_Grid()
            Carrega_Grid_Entregues()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "NrCupom"


    Private Sub txt_NrCupom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCupom.GotFocus
        ComFocus(Me, txt_NrCupom, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_NrCupom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCupom.LostFocus
        SemFocus(Me, txt_NrCupom, 1)
    End Sub
    ''' <summary>
    ''' Numeros receives the typed character's code and returns a code that replaces the typed key,
    ''' so this field's input is filtered through that routine.
    ''' </summary>
    Private Sub txt_NrCupom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCupom.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrCupom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrCupom.KeyDown
        Try

        If e.KeyCode = Cd_Campo_Pesq Then btn_NrCupom_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' The printer is required before the receipt. If the printer is empty, the printer field is
    ''' flagged and focused, and the receipt field and label are cleared so the receipt is entered
    ''' again after the printer.
    ''' </summary>
    Private Sub txt_NrCupom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCupom.Validating
        Try

            If txt_Impressora.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Impressora.Focus()
                txt_NrCupom.Text = ""
                lbl_NrCupom.Text = ""
                Exit Sub
            End If

            If txt_NrCupom.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "Número do Cupom Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_NrCupom.Text = ""
            ElseIf txt_NrCupom.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_NrCupom.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupom Fiscal."
                Application.DoEvents()

                Dim Tb_Nrcupom As New ADODB.Recordset
                Dim Sql_Comando As String

                With Tb_Nrcupom
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives an accurate RecordCount, which the found or
                    ' not-found test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The receipt is looked up by number alone. On success the customer name is
                    ' shown, Get_Cupom loads the items and focus moves to the product field for
                    ' scanning. On failure, e.Cancel keeps focus in the receipt field.
                    Sql_Comando = "SELECT DS_ENTIDADE FROM DBO.SEL_PDV WHERE NR_CUPOM_FISCAL = " & txt_NrCupom.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Nrcupom, Sql_Comando)
                    Sql_Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_NrCupom.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "", ErrorIconAlignment.MiddleLeft)
                        Get_Cupom()
                        txt_Produto.Focus()

                    End If

                    .Close()
                    Tb_Nrcupom = Nothing
                End With

            Else

                lbl_NrCupom.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCupom, "Número do Cupom Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome tells the search form which form opened it. Get_Cupom runs right after the search
    ''' returns, and if the receipt or printer is not numeric it only flags the fields.
    ''' </summary>
    Private Sub btn_NrCupom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NrCupom.Click
        Try

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPDV, "", False, False)
        Get_Cupom()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region
#Region "Impressora"

    Private Sub txt_Impressora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.GotFocus
        ComFocus(Me, txt_Impressora, "Código da Impressora PDV.", 0)
    End Sub
    Private Sub txt_Impressora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.LostFocus
        SemFocus(Me, txt_Impressora, 1)
    End Sub
    Private Sub txt_Impressora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Impressora.KeyDown
        Try

        If e.KeyCode = Cd_Campo_Pesq Then btn_Impressora_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Impressora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impressora.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks up the printer description by code. Not found cancels validation and keeps focus in
    ''' the field, while non-numeric text is cleared and flagged.
    ''' </summary>
    Private Sub txt_Impressora_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Impressora.Validating
        Try

            If txt_Impressora.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Impressora.Text = ""

            ElseIf txt_Impressora.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Impressora.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impressora PDV."
                Application.DoEvents()


                Dim Tb_Impressoras As New ADODB.Recordset
                Dim Sql_Comando As String

                With Tb_Impressoras
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql_Comando = "SELECT DS_IMPRESSORA FROM DBO.TBL_PDV_IMPRESSORAS WHERE CD_IMPRESSORA = " & txt_Impressora.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Impressoras, Sql_Comando)
                    Sql_Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Impressora.Text = ""
                        e.Cancel = True

                    Else
                        lbl_Impressora.Text = .Fields("DS_IMPRESSORA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Tb_Impressoras = Nothing
                End With

            Else
                lbl_Impressora.Text = ""
                txt_Impressora.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Impressora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Impressora.Click
        Try
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try

        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is passed through Letras with True, and the character it returns
    ''' replaces the key.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Handles one product entry or scan. It looks up the product, adds one unit, or the product's
    ''' weight index, to the collector count of the matching temporary rows, recomputes their
    ''' difference and reloads the grid. Importar_Produtos_Coletor also calls it once per unit read
    ''' from a file.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Tb_Produtos As New ADODB.Recordset
                Dim Sql_Comando As String = ""

                With Tb_Produtos
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Matches an active product by material code, barcode or identification code.
                    ' A branch list in CD_FILIAL_MATERIAL must be empty, equal to the current
                    ' branch, or semicolon-separated with the branch at the start, middle or end.
                    ' For branch 3, the values "3", "1;3", "3;5" and "1;3;5" all match.
                    Sql_Comando = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Produtos, Sql_Comando)
                    Sql_Comando = String.Empty

                    ' The wider lookup runs only when the configuration flag is set and the first
                    ' lookup found nothing. The recordset is closed first so it can be opened
                    ' again with the new query.
                    If X_Pesquisa_Cod_Identificacao_Vinculado Then
                        If .RecordCount = 0 Then
                            If .State = 1 Then .Close()
                            Sql_Comando = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text &
                                       "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" + Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                                       "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Produtos, Sql_Comando)
                            Sql_Comando = String.Empty
                        End If
                    End If


                    ' When no product is found, the field is cleared and validation is cancelled.
                    ' During a file import, the product code is also added to the inconsistency
                    ' list shown at the end of the import.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                        If X_Importou_Coletor Then
                            If listaInconsistencias.ToString = "" Then
                                listaInconsistencias.AppendLine("Foram encontradas inconsistências:")
                            End If
                            listaInconsistencias.AppendLine(String.Format("Produto {0} não localizado na base", txt_Produto.Text))
                        End If

                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        txt_Produto.Focus()
                        e.Cancel = True

                    Else

                        ' NR_INDICE_CALCULO_QUANTIDADE_PESO is the per-unit multiplier used below,
                        ' and an index of 0 or less leaves the count at one unit per scan.
                        Dim IndiceCorte As String = CDbl(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Dim pnlConferenciaVisivel As Boolean = False

                        ' Only the first grid row with the scanned material runs the count update,
                        ' and later rows with that material are skipped. The update filters by
                        ' CD_MATERIAL, so every temporary row of that material for this user gets
                        ' the increment and is marked for delivery.
                        For index As Long = 0 To dgv_Produtos.RowCount - 1 Step 1
                            If dgv_Produtos.Rows(index).Cells("CD_MATERIAL").Value = .Fields("CD_MATERIAL").Value Then
                                If pnlConferenciaVisivel Then Continue For
                                pnlConferenciaVisivel = True
                                ' Each scan counts one unit before the weight index is applied.
                                lbl_NrQuantidade.Text = 1
                                '### validação para quantidade de produtos na coleta
                                If Not IsNumeric(lbl_NrQuantidade.Text) Then lbl_NrQuantidade.Text = 0
                                If lbl_NrQuantidade.Text <= 0 Then
                                    MsgBox("Quantidade deve ser Maior que Zero!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                    If txt_Produto.Enabled Then
                                        txt_Produto.Focus()
                                    End If
                                    Exit Sub
                                End If
                                If lbl_NrQuantidade.Text > 99999.0 Then
                                    MsgBox("Quantidade Máxima Permitida: 99.999,00", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                    If txt_Produto.Enabled Then
                                        txt_Produto.Focus()
                                    End If
                                    Exit Sub
                                End If
                                'calculo de pesos
                                If IndiceCorte > 0 Then
                                    'Multiplica Quantidade x Ìndice de Corte
                                    lbl_NrQuantidade.Text = IndiceCorte * lbl_NrQuantidade.Text
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                                Application.DoEvents()

                                ' CDbl text uses the machine's decimal separator, and commas are
                                ' replaced with dots so SQL reads values such as 0,5 as 0.5.
                                CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1, NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + " & Replace(CDbl(lbl_NrQuantidade.Text), ",", ".") & " WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                                Application.DoEvents()

                                ' The difference is receipt quantity minus collected quantity. For
                                ' example, a receipt quantity of 3 after two scans at index 0
                                ' gives a collector count of 2 and a difference of 1.
                                CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE - NR_QUANTIDADE_COLETOR  WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            Else

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                                Application.DoEvents()

                                ' Rows of other materials have their current grid checkbox written
                                ' back. Without this, checkbox changes made in the grid but not
                                ' yet saved would be lost when the grid reloads below.
                                If dgv_Produtos.Rows(index).Cells("X_GERAR").Value = True Then
                                    CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_MATERIAL = " & dgv_Produtos.Rows(index).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                Else
                                    CnBanco.Execute("UPDATE DBO.TMP_PDV_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_MATERIAL = " & dgv_Produtos.Rows(index).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                End If

                            End If
                        Next index

                        ' A product that exists but is on none of the grid rows shows the
                        ' conference panel and disables product entry until btnHabilitarProduto
                        ' re-enables it.
                        If pnlConferenciaVisivel = False Then
                            pnlConferencia.Visible = True
                            txt_Produto.Enabled = False
                            lbl_Produto.Text = String.Empty
                        End If
                        ' During a file import, a product with no temporary row for this user is
                        ' recorded as an inconsistency.
                        If X_Importou_Coletor Then
                            If Busca_Count("TMP_PDV_ITENS_CONTROLE_ENTREGA", "CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value) <= 0 Then
                                If listaInconsistencias.ToString = "" Then
                                    listaInconsistencias.AppendLine("Foram encontradas inconsistências:")
                                End If
                                listaInconsistencias.AppendLine(String.Format("Produto {0} sem dados na tabela de controle de entrega", txt_Produto.Text))
                            End If
                        End If

                        ' The reload shows the new counts and colors, and the field is emptied and
                        ' refocused for the next scan.
                        Carrega_Grid()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        txt_Produto.Text = ""
                        txt_Produto.Focus()

                    End If

                    .Close()
                    Tb_Produtos = Nothing
                End With

            Else

                ' Non-numeric text only clears the label and error and does not cancel validation,
                ' so focus can leave the field.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The chosen collector file is passed to Importar_Produtos_Coletor, and cancelling the dialog
    ''' does nothing.
    ''' </summary>
    Private Sub btn_Localizar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Arquivo.Click

        Try
            Dim dlg As New OpenFileDialog
            dlg.Title = "Selecione o Arquivo"
            dlg.InitialDirectory = "C:\Coletor"
            dlg.Filter = "Arquivo Coletor (*.txt*) |*.txt*"

            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Importar_Produtos_Coletor(dlg.FileName)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' True only while a file import runs. It makes txt_Produto_Validating record problems in
    ''' listaInconsistencias, which is shown in one message after the whole file.
    ''' </summary>
    Private X_Importou_Coletor As Boolean = False
    Dim listaInconsistencias As New System.Text.StringBuilder

    ''' <summary>
    ''' Reads a collector file line by line and replays txt_Produto_Validating once per unit, so
    ''' each unit adds to the counts like a manual scan. A line with a comma is read as
    ''' "code,quantity", with a dot decimal. Any other line is read as a four-character quantity
    ''' followed by a thirteen-character code.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)

        Dim sr As System.IO.StreamReader = Nothing
        Try
            X_Importou_Coletor = True
            ' The list is cleared at the start, so the message at the end covers only this file.
            listaInconsistencias.Clear()
            Dim cd_produto As String = ""
            Dim qtd_mercadoria As String = ""

            sr = System.IO.File.OpenText(Ds_Arquivo)
            Dim strIn As String = sr.ReadLine
            Dim ce As New System.ComponentModel.CancelEventArgs

            While Not strIn Is Nothing
                If strIn.Contains(",") Then 'lê arquivo texto gerado pelo coletor separado por virgula
                    Dim stCampos() As String
                    stCampos = Split(strIn, ",")
                    cd_produto = stCampos(0)
                    qtd_mercadoria = stCampos(1)

                    ' The dot is turned into a comma before CDbl, which assumes a comma decimal
                    ' separator. For example, "7891234567890,3" gives code 7891234567890 and
                    ' quantity 3, which means three validation calls.
                    qtd_mercadoria = Replace(qtd_mercadoria, ".", ",")
                    qtd_mercadoria = CDbl(qtd_mercadoria)
                Else
                    ' In the fixed-width format, characters 1 to 4 hold the quantity with spaces
                    ' removed, and characters 5 to 17 hold the code. For example, "
                    ' 27891234567890" gives quantity 2 and code 7891234567890.
                    qtd_mercadoria = Replace(Mid(strIn, 1, 4), " ", "")
                    cd_produto = Mid(strIn, 5, 13)
                End If

                ' Each pass validates the same code, and each validation adds one unit, or the
                ' product's index, to the collector count.
                For i As Long = 0 To qtd_mercadoria - 1
                    txt_Produto.Text = cd_produto
                    txt_Produto_Validating(Me, ce)

                Next

                txt_DescCampo = ""
                strIn = sr.ReadLine
            End While
            sr.Close()

            ' All problems found during the import are shown together once the file is finished.
            If listaInconsistencias.ToString <> "" Then
                MsgBox(listaInconsistencias.ToString, MsgBoxStyle.Information, "Atenção")
            End If

            X_Importou_Coletor = False

        Catch ex As Exception
            ' On failure the reader is closed and the import flag is reset, so later manual scans
            ' do not add to the inconsistency list.
            If sr IsNot Nothing Then sr.Close()
            X_Importou_Coletor = False
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Undoes the state left by a scanned product that was not on the receipt: product entry is
    ''' enabled again and the conference panel is hidden.
    ''' </summary>
    Private Sub btnHabilitarProduto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHabilitarProduto.LinkClicked
        txt_Produto.Enabled = True
        pnlConferencia.Visible = False
    End Sub
End Class
