''' <summary>
''' Drives delivery checking for one invoice's items. A document number, with an optional series,
''' picks either a sales invoice (Tag 0) or another emitted note (Tag 1). Get_Documento then seeds
''' the per-document delivery control table once and copies the still-undelivered items into a
''' per-user temporary table, and the two grids show those pending items and the ones already
''' delivered. Scans typed into txt_Produto or read from a collector file add to each line's counted
''' quantity in the temporary table. Executa_Entrega fixes which lines are selected, and
''' Entregar_Produtos, after authorization, marks them delivered and reloads the document.
''' </summary>
Public Class frm_Notas_Faturamento_Conferencia_Entrega
    ''' <summary>
    ''' TbPermissoes is filled by Get_Permissao_Usuario during Load and closed in FormClosed only if
    ''' it is still open.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset, Linha_Atual As Integer
    ''' <summary>
    ''' Ds_Titulos holds the current user's rows of the temporary control table, and Bs_Titulos
    ''' binds them to both dgv_Produtos and nav_Bar, so every reload through Carrega_Grid refreshes
    ''' both.
    ''' </summary>
    Dim Ds_Titulos As New DataSet, Bs_Titulos As New BindingSource, Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Delivered items of the current document, refilled by Carrega_Grid_Entregues from the sales
    ''' or emitted-note view chosen by Tag and shown in dgv_Produtos_Entregues.
    ''' </summary>
    Dim Ds_Titulos_Entregue As New DataSet, Bs_Titulos_Entregue As New BindingSource, Dt_Adapter_Entregue As OleDb.OleDbDataAdapter
    Private Ds_Observacoes As String

    ''' <summary>
    ''' These flags are read from configuration in Load, except X_Importou_Coletor. That flag turns
    ''' True when a collector file import starts and stays True until Get_Documento resets it. It
    ''' changes how Carrega_Grid handles the loading indicator and whether product misses are
    ''' logged.
    ''' </summary>
    Dim X_Digitar_Quantidade As Boolean = False, X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False, X_Importou_Coletor As Boolean = False, X_Informar_Data_Conferencia As Boolean = False
    ''' <summary>
    ''' X_Conferencia turns on conference mode: product scanning, the collector quantity columns,
    ''' row coloring in Carrega_Grid and the equal-quantity rule in Executa_Entrega.
    ''' </summary>
    Dim X_Conferencia As Boolean = False

    ''' <summary>
    ''' Assigns toolbar icons by position from the main form's shared image list, so each index must
    ''' match that list's order.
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
            btn_Digitar_Quantidade.Image = frm_Principal.img_Menus.Images(119)
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images(130)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads this form's permission row for the logged-in user. When including, deleting and
    ''' altering are all denied, it appends a read-only marker to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Dim Ds_SQL As String ' String com o texto para pesquisa no Banco
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Ds_SQL = "" ' Inicia a string com vazio

            With TbPermissoes ' Faz RecordSet ficar visível dentro do Bloco With
                .ActiveConnection = CnBanco
                ' CursorLocation 3 is adUseClient, a client-side cursor whose RecordCount is
                ' filled in.
                .CursorLocation = 3

                ' The checks below read only the first row returned. An empty result makes those
                ' field reads raise, which ends in Trata_Erros.
                Ds_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" _
                      & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")" ' Preenche a string com o texto para consulta
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_SQL)
                Ds_SQL = String.Empty

                If TbPermissoes!X_INCLUIR.Value = False And
                   TbPermissoes!X_EXCLUIR.Value = False And
                   TbPermissoes!X_ALTERAR.Value = False Then
                    ' Somente Leitura....

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reloads the current user's rows from the temporary control table into dgv_Produtos and, in
    ''' conference mode, colors each row by its count. Passing True for X_Ocultar_Conferido paints
    ''' every row MistyRose whatever its count.
    ''' </summary>
    Private Sub Carrega_Grid(Optional ByVal X_Ocultar_Conferido As Boolean = False)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            Application.DoEvents()

            ' During a collector import the loading indicator was already opened by
            ' Importar_Produtos_Coletor, and this method runs once per scanned unit, so it neither
            ' opens nor closes the indicator then.
            If X_Importou_Coletor = False Then
                Call Procedures.Loading_Inicia(False)
            End If

            ' Clearing first keeps repeated loads from piling rows up in the same DataSet table.
            Ds_Titulos.Clear()

            ' DS_ORIGEM turns CD_ORIGEM into the NFV/NFO label that Entregar_Produtos uses to
            ' choose which control table to update. 0, written by Get_Documento for sales
            ' invoices, becomes NFV, and any other value becomes NFO.
            Call Set_Data_Pesquisa("SELECT CD_ID, CD_LANCAMENTO, CD_ITEM, CD_ID_ITEM, CD_MATERIAL, " &
                                          "CD_USUARIO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, " &
                                          "NR_QUANTIDADE_COLETOR, NR_QUANTIDADE_DIFERENCA, " &
                                          "VL_UNITARIO, VL_TOTAL, X_GERAR, " &
                                          "CASE WHEN CD_ORIGEM = 0 THEN 'NFV' ELSE 'NFO' END AS DS_ORIGEM " &
                                      "FROM DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA " &
                                      "WHERE CD_USUARIO = " & Codigo_Usuario & "",
                                   Ds_Titulos,
                                   "DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA",
                                   0)
            Bs_Titulos.DataSource = Ds_Titulos
            ' The table name given to Set_Data_Pesquisa must match this lookup. Otherwise Tables()
            ' returns Nothing and reading TableName raises, ending in Trata_Erros.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA").TableName   ' Define o nome da tabela que usara os dados do DataSet
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Produtos.DataSource = Bs_Titulos

            ' A row gets the X_Cinza color only when it is selected for delivery (X_GERAR) and its
            ' collector count equals the invoice quantity. For example, quantity 5 with 5 counted
            ' gets X_Cinza, while 4 counted or an unselected row stays MistyRose.
            If X_Conferencia = True Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect
                Dim X_Cinza As Color = System.Drawing.ColorTranslator.FromHtml("#D2FAD9")

                Dim X_Cont As Long

                For X_Cont = 0 To dgv_Produtos.RowCount - 1

                    If X_Ocultar_Conferido = True Then
                        dgv_Produtos.Rows(X_Cont).DefaultCellStyle.BackColor = Color.MistyRose
                    Else

                        If dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value = True Then
                            If dgv_Produtos.Rows(X_Cont).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(X_Cont).Cells("NR_QUANTIDADE").Value Then
                                dgv_Produtos.Rows(X_Cont).DefaultCellStyle.BackColor = X_Cinza
                            Else
                                dgv_Produtos.Rows(X_Cont).DefaultCellStyle.BackColor = Color.MistyRose
                            End If
                        Else
                            dgv_Produtos.Rows(X_Cont).DefaultCellStyle.BackColor = Color.MistyRose
                        End If

                    End If

                Next X_Cont
            End If

            If X_Importou_Coletor = False Then
                Call Procedures.Loading_Fim(False)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the already-delivered items of the typed document (X_ENTREGUE = 1) from the view
    ''' matching Tag. It returns early while the document number is not numeric, leaving the
    ''' previous grid contents in place.
    ''' </summary>
    Private Sub Carrega_Grid_Entregues()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos Entregue."
            Application.DoEvents()

            Dim Ds_SQL As String = ""

            If Not IsNumeric(txt_NrDocumento.Text) Then
                Exit Sub
            End If

            ' With document 123 and series 1 the filter becomes (NR_DOCUMENTO = 123) AND
            ' (CD_SERIE_NF = 1). Without a numeric series only the document part is used.
            Dim sql_Filtro_Nr_Documento = ""

            If IsNumeric(txt_NrDocumento.Text) Then
                sql_Filtro_Nr_Documento = sql_Filtro_Nr_Documento & "(NR_DOCUMENTO = " & txt_NrDocumento.Text & ")"
            End If

            If IsNumeric(txt_Serie.Text) Then
                sql_Filtro_Nr_Documento = sql_Filtro_Nr_Documento & " AND (CD_SERIE_NF = " & txt_Serie.Text & ")"
            End If

            Call Procedures.Loading_Inicia(False)

            Ds_Titulos_Entregue.Clear()

            ' Tag is set to the note's CD_ORIGEM by txt_NrDocumento_Validating: 0 reads
            ' sales-invoice items and 1 reads other emitted notes.
            Select Case Tag
                Case 0
                    Ds_SQL = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 1 AND " & sql_Filtro_Nr_Documento
                Case 1
                    Ds_SQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 1 AND " & sql_Filtro_Nr_Documento
            End Select

            ' The adapter opens its own OleDb connection from CnBanco's connection string rather
            ' than going through the ADO connection object.
            Dt_Adapter_Entregue = New OleDb.OleDbDataAdapter(Ds_SQL, CnBanco.ConnectionString)

            Select Case Tag
                Case 0
                    ' The table name passed to Fill is looked up again for DataMember below, so
                    ' the two spellings must stay identical.
                    Dt_Adapter_Entregue.Fill(Ds_Titulos_Entregue, "DBO.SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA")
                Case 1
                    Dt_Adapter_Entregue.Fill(Ds_Titulos_Entregue, "DBO.SEL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA")
            End Select

            Bs_Titulos_Entregue.DataSource = Ds_Titulos_Entregue

            Select Case Tag
                Case 0
                    Bs_Titulos_Entregue.DataMember = Ds_Titulos_Entregue.Tables("DBO.SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA").TableName
                Case 1
                    Bs_Titulos_Entregue.DataMember = Ds_Titulos_Entregue.Tables("DBO.SEL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA").TableName
            End Select

            dgv_Produtos_Entregues.DataSource = Bs_Titulos_Entregue

            Call Procedures.Loading_Fim(False)

            Ds_SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the current user's pending list for the typed document. It validates the document
    ''' number, clears the user's temporary rows and seeds the per-document delivery control table
    ''' on first use. It then copies into the temporary table only the items whose control row is
    ''' not yet delivered, and reloads both grids. Entregar_Produtos and the document lookups call
    ''' it again, so every step must be repeatable.
    ''' </summary>
    Public Sub Get_Documento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            ' Resetting here ends import mode, so Carrega_Grid resumes managing the loading
            ' indicator and product misses stop being recorded as file inconsistencies.
            X_Importou_Coletor = False

            ' Hides any inconsistency panel left from a previous import and shows the delivered
            ' grid again.
            Me.tv_Inconsistencias.Nodes.Clear()
            Me.pn_Inconsistencias.Visible = False
            Me.dgv_Produtos_Entregues.Visible = True
            Me.lab_Produtos_Entregues.Visible = True

            ' The error is cleared first so that a problem reported earlier on this field does not
            ' block the check below.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_NrDocumento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider looks at the whole form, so an error left on any other field,
            ' such as the series, also stops the load here.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            Dim sql_Filtro_Nota_Faturamento = ""
            Dim sql_Filtro_Nota_Emitidas = ""

            ' Both item views are restricted to CD_STATUS 2 with a positive total. The document
            ' and series are appended to these filters below.
            sql_Filtro_Nota_Faturamento = "(CD_STATUS = 2) AND (VL_TOTAL > 0)"
            sql_Filtro_Nota_Emitidas = "(CD_STATUS = 2) AND (VL_TOTAL > 0)"

            If IsNumeric(txt_NrDocumento.Text) Then
                sql_Filtro_Nota_Faturamento = sql_Filtro_Nota_Faturamento & " AND (NR_DOCUMENTO = " & txt_NrDocumento.Text & ")"
                sql_Filtro_Nota_Emitidas = sql_Filtro_Nota_Emitidas & " AND (NR_DOCUMENTO = " & txt_NrDocumento.Text & ")"
            End If

            If IsNumeric(txt_Serie.Text) Then
                sql_Filtro_Nota_Faturamento = sql_Filtro_Nota_Faturamento & " AND (CD_SERIE_NF = " & txt_Serie.Text & ")"
                sql_Filtro_Nota_Emitidas = sql_Filtro_Nota_Emitidas & " AND (CD_SERIE_NF = " & txt_Serie.Text & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens Gravados."
            Application.DoEvents()

            ' This filter has only document and series terms because it is applied to the control
            ' tables, which are queried by those two columns.
            Dim sql_Filtro_Nr_Documento = ""

            If IsNumeric(txt_NrDocumento.Text) Then
                sql_Filtro_Nr_Documento = sql_Filtro_Nr_Documento & "(NR_DOCUMENTO = " & txt_NrDocumento.Text & ")"
            End If

            If IsNumeric(txt_Serie.Text) Then
                sql_Filtro_Nr_Documento = sql_Filtro_Nr_Documento & " AND (CD_SERIE_NF = " & txt_Serie.Text & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Temporary rows are keyed by CD_USUARIO, so only this user's rows are removed before
            ' rebuilding.
            CnBanco.Execute("DELETE FROM DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO  = " & Codigo_Usuario & "")

            Select Case Tag
                Case 0
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Controle Entrega - Venda."
                    Application.DoEvents()

                    ' The control rows for a document are written only when none exist yet. After
                    ' that they keep each item's X_ENTREGUE state across reloads. Each control row
                    ' stores the item view's CD_ID as CD_ID_ITEM, which the later filters and
                    ' updates match on.
                    If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA", sql_Filtro_Nr_Documento) <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA " &
                                        "(CD_LANCAMENTO, NR_DOCUMENTO, CD_SERIE_NF, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                        "SELECT                                                        CD_LANCAMENTO, NR_DOCUMENTO, CD_SERIE_NF, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE " & sql_Filtro_Nota_Faturamento)
                    End If

                    ' Only items whose control row still has X_ENTREGUE = 0 reach the temporary
                    ' table. Delivered items therefore drop out of the pending grid and appear
                    ' only in the delivered one.
                    If IsNumeric(txt_NrDocumento.Text) Then
                        sql_Filtro_Nota_Faturamento = sql_Filtro_Nota_Faturamento & " AND (CD_ID IN (SELECT CD_ID_ITEM FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 0 AND " & sql_Filtro_Nr_Documento & "))"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
                    Application.DoEvents()

                    ' Origin 0 marks sales-invoice rows. NR_QUANTIDADE_DIFERENCA starts at the
                    ' full quantity because nothing has been counted yet; for example, 5 to
                    ' deliver gives a difference of 5.
                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA " &
                                    "(CD_LANCAMENTO, CD_ORIGEM, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE_DIFERENCA)" &
                                    "SELECT                                                        CD_LANCAMENTO, 0,         CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE " & sql_Filtro_Nota_Faturamento)
                Case 1
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Controle Entrega - Outras."
                    Application.DoEvents()

                    If Busca_Count("TBL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA", sql_Filtro_Nr_Documento) <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA " &
                                        "(CD_NOTA, NR_DOCUMENTO, CD_SERIE_NF, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                        "SELECT                                                     CD_NOTA, NR_DOCUMENTO, CD_SERIE_NF, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE " & sql_Filtro_Nota_Emitidas)
                    End If

                    If IsNumeric(txt_NrDocumento.Text) Then
                        sql_Filtro_Nota_Emitidas = sql_Filtro_Nota_Emitidas & " AND (CD_ID IN (SELECT CD_ID_ITEM FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 0 AND " & sql_Filtro_Nr_Documento & "))"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
                    Application.DoEvents()

                    ' Other emitted notes go into the same temporary table with origin 1, and
                    ' their CD_NOTA is stored in CD_LANCAMENTO. That is why Relatorio reads
                    ' CD_LANCAMENTO as the note code for Tag 1.
                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA " &
                                    "(CD_LANCAMENTO, CD_ORIGEM, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE_DIFERENCA)" &
                                    "SELECT                                                        CD_NOTA,       1,         CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE " & sql_Filtro_Nota_Emitidas)
            End Select

            ' Carrega_Grid reads the temporary rows just written, and Carrega_Grid_Entregues reads
            ' the control view by document number.
            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each pending row's X_GERAR to the temporary table, reloads, and hands over to
    ''' Entregar_Produtos after confirmation. It refuses while the inconsistency tree has nodes. A
    ''' collector file with products not on the note therefore blocks delivery until Get_Documento
    ''' or a new import clears the tree.
    ''' </summary>
    Private Sub Executa_Entrega(Optional ByVal X_Ocultar_Conferido As Boolean = False)
        Try
            If Me.dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            If Me.tv_Inconsistencias.Nodes.Count > 0 Then
                MsgBox("EXISTEM INCONSISTÊNCIAS NO ARQUIVO!" & vbCrLf & "O ARQUIVO DO COLETOR POSSUI PRODUTOS QUE NÃO ESTÃO INFORMADOS NA NOTA FISCAL ATUAL!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim X_Tem_Item_Selecionado As Boolean = False

            If Me.dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            ' Commits any pending edit so the X_GERAR cells read below include the user's last
            ' checkbox click.
            Me.dgv_Produtos.EndEdit()

            Dim cb As New OleDb.OleDbCommandBuilder(Me.Dt_Adapter)

            Me.Ds_Titulos.Tables(0).GetChanges()

            Dim X_Cont As Integer

            ' In conference mode the checkbox alone is not enough: a line stays selected only when
            ' its collector count equals the invoice quantity. For example, 5 of 5 keeps X_GERAR =
            ' 1, while 3 of 5 is written back as 0.
            If X_Conferencia = True Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect
                Dim X_Cinza As Color = System.Drawing.ColorTranslator.FromHtml("#D2FAD9")

                For X_Cont = 0 To dgv_Produtos.RowCount - 1

                    If X_Ocultar_Conferido = True Then
                        dgv_Produtos.Rows(X_Cont).DefaultCellStyle.BackColor = Color.MistyRose
                    Else

                        If dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value = True Then
                            If dgv_Produtos.Rows(X_Cont).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(X_Cont).Cells("NR_QUANTIDADE").Value Then
                                CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            Else
                                CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            End If
                        Else
                            CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                        End If

                    End If

                Next X_Cont
            Else
                ' Outside conference mode the grid's checkbox is written as it stands, and
                ' Convert.ToInt32 turns True/False into 1/0 for the SQL text.
                For X_Cont = 0 To dgv_Produtos.RowCount - 1
                    CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = " & Convert.ToInt32(dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value) & " WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                Next X_Cont
            End If

            ' Reloading makes the grid show the values just written, so the selection check below
            ' reads the stored state.
            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()

            For X_Cont = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value = True Then
                    X_Tem_Item_Selecionado = True
                End If
            Next X_Cont

            ' With nothing selected the method ends silently. Only Entregar_Produtos reports an
            ' empty selection, when it is called on its own.
            If X_Tem_Item_Selecionado = False Then
                Exit Sub
            End If

            If MsgBox("Confirmar Entrega do Produtos Selecionados?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Moves focus to the next control before the delivery runs.
            SendKeys.Send("{TAB}")

            Call Entregar_Produtos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every selected pending row as delivered in its origin's control table, stamped with
    ''' the current user and a delivery date, once an authorization dialog approves it. It re-checks
    ''' the selection itself, so it also works when called without Executa_Entrega.
    ''' </summary>
    Public Sub Entregar_Produtos()
        Try

            If Me.dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            Dim X_Tem_Item_Selecionado As Boolean = False

            For X_Cont As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value = True Then
                    X_Tem_Item_Selecionado = True
                End If
            Next X_Cont

            If X_Tem_Item_Selecionado = False Then
                MsgBox("Nenhum Produto do Cupom foi Selecionado para Entrega.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou tells the authorization form which form opened it. The answer comes back
            ' through X_Autorizou_Credito, which is read right after the dialog closes.
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If X_Autorizou_Credito = False Then
                MsgBox("Entrega não Autorizada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Dim X_DT_Entrega As String = ""

            ' When the billing configuration asks for a delivery date, it is taken from
            ' Variaveis.txt_DescCampo after frm_Atualizar_Data closes. The variable is then
            ' cleared so a later use does not pick up this date.
            If X_Informar_Data_Conferencia = True Then
                Call Centra_Pesquisa_Sem_Maximizar(frm_Atualizar_Data)
                If Trim(Variaveis.txt_DescCampo) <> "" Then
                    X_DT_Entrega = Variaveis.txt_DescCampo
                End If
                Variaveis.txt_DescCampo = ""
            End If

            ' An empty or invalid entry, or no prompt at all, falls back to
            ' Busca_DataHora_Servidor(1).
            If IsDate(X_DT_Entrega) = False Then
                X_DT_Entrega = Busca_DataHora_Servidor(1)
            End If

            For X_Cont As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(X_Cont).Cells("X_GERAR").Value = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega do Produto."
                    Application.DoEvents()

                    ' DS_ORIGEM, computed in Carrega_Grid, chooses the table: NFV updates the
                    ' sales-invoice control rows and NFO the emitted-note ones, both matched by
                    ' CD_ID_ITEM.
                    Select Case dgv_Produtos.Rows(X_Cont).Cells("DS_ORIGEM").Value
                        Case "NFV"
                            ' The date is formatted year-month-day before it goes into the SQL
                            ' text, so its meaning does not depend on the client's date settings.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET CD_USUARIO_ENTREGOU = " & Codigo_Usuario & ", DT_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(X_DT_Entrega), "yyyy-MM-dd") & "', 102), X_ENTREGUE = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value)
                        Case "NFO"
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA    SET CD_USUARIO_ENTREGOU = " & Codigo_Usuario & ", DT_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(X_DT_Entrega), "yyyy-MM-dd") & "', 102), X_ENTREGUE = 1 WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(X_Cont).Cells("CD_ID_ITEM").Value)
                    End Select

                End If
            Next X_Cont

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("ENTREGA DOS PRODUTOS REALIZADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)

            ' Reloading rebuilds the temporary table. The items just marked X_ENTREGUE = 1 leave
            ' the pending grid and show in the delivered one.
            Call Get_Documento()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns chosen column headers of both grids by column name, so each named column must already
    ''' exist on its grid; a missing name raises and ends in Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Produtos.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Produtos_Entregues.Columns("CD_ITEM_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns("DS_UNIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns("NR_QUANTIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' This runs from Load before any binding, so turning off automatic columns keeps the
            ' later DataSource assignments from adding a column for every field the queries
            ' return.
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Produtos_Entregues.AutoGenerateColumns = False
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the conference report for the current note. It chooses the layout by Tag and filters
    ''' by the note code taken from the current row of the pending grid, or of the delivered grid
    ''' when nothing is pending.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' With both grids empty there is no row to take the note code from.
            If Me.dgv_Produtos.RowCount <= 0 And Me.dgv_Produtos_Entregues.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
            Application.DoEvents()

            ' ------------
            ' IMPRESSÃO
            ' ------------

            frm_Chamou = Me.Name
            ' The print-settings dialog opens before the report is built, with frm_Chamou naming
            ' this form as caller.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Select Case Tag
                Case 0
                    If Me.dgv_Produtos.RowCount > 0 Then
                        ' Ds_Formula_Relatorio is a selection formula of the form {VIEW.FIELD} =
                        ' value; a current row with CD_LANCAMENTO 42 gives
                        ' {SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA.CD_LANCAMENTO} = 42, which
                        ' Centra_Relatorio then uses.
                        Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA.CD_LANCAMENTO} = " & Me.dgv_Produtos.CurrentRow.Cells("CD_LANCAMENTO").Value
                    Else
                        Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA.CD_LANCAMENTO} = " & Me.dgv_Produtos_Entregues.CurrentRow.Cells("CD_LANCAMENTO_ENTREGUE").Value
                    End If

                    Call Procedures.Centra_Relatorio("rel_Conferencia_Entrega_Faturamento.lay",
                                                     "CONFERÊNCIA DE ENTREGA.",
                                                     "Relatório de Conferência de Entrega",
                                                     Nothing,
                                                     "",
                                                     0)
                Case 1
                    If Me.dgv_Produtos.RowCount > 0 Then
                        ' For other emitted notes CD_LANCAMENTO holds the CD_NOTA copied by
                        ' Get_Documento, so it is compared with the view's CD_NOTA.
                        Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA.CD_NOTA} = " & Me.dgv_Produtos.CurrentRow.Cells("CD_LANCAMENTO").Value
                    Else
                        Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_ITENS_CONTROLE_ENTREGA.CD_NOTA} = " & Me.dgv_Produtos_Entregues.CurrentRow.Cells("CD_LANCAMENTO_ENTREGUE").Value
                    End If

                    Call Procedures.Centra_Relatorio("rel_Conferencia_Entrega_Outras.lay",
                                                     "CONFERÊNCIA DE ENTREGA.",
                                                     "Relatório de Conferência de Entrega",
                                                     Nothing,
                                                     "",
                                                     0)
            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is adStateOpen. Closing only an open recordset avoids the ADO error raised when
    ''' Close is called on one that is already closed.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Conferencia_Entrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If TbPermissoes.State = 1 Then
            TbPermissoes.Close()
        End If

        TbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Handles the shortcut keys, and the toolbar buttons reach these branches by sending the same
    ''' keys with SendKeys. Each shortcut is ignored while Shift is held.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Conferencia_Entrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And (e.Shift = True) = False Then
                e.Handled = False

                ' Searching acts only while the selected tab's caption is Relação de Produtos, so
                ' renaming that tab disables the key.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Relação de Produtos"
                        Call Get_Documento()
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And (e.Shift = True) = False Then
                e.Handled = False
                ' Shows table information for the temporary control table.
                Call Informacao_Tabelas(Me, "TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA", "")

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And (e.Shift = True) = False Then
                e.Handled = False

                Call Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And (e.Shift = True) = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Conferencia_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads permissions and layout, then reads three configuration sources into the mode flags and
    ''' shows or hides the conference controls to match. A source with no table or no rows leaves
    ''' its flags at their False defaults.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Conferencia_Entrega_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            ' Recupera as configurações padrão salvas nas configurações do usuário.
            Dim Ds_Configuracoes As DataSet = New DataSet

            Ds_Configuracoes = Get_Configuracoes_Usuario()

            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    ' The value goes through ToString and is converted back to Boolean by the
                    ' assignment. It must therefore read as True/False or as a number; anything
                    ' else raises and skips the rest of Load.
                    X_Conferencia = Ds_Configuracoes.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString
                End If
            End If

            Dim Ds_Configuracoes_Padrao As DataSet = New DataSet

            Ds_Configuracoes_Padrao = Get_Configuracoes_Padrao_Sistema()

            If Ds_Configuracoes_Padrao.Tables.Count > 0 Then
                If Ds_Configuracoes_Padrao.Tables(0).Rows.Count > 0 Then
                    X_Digitar_Quantidade = Ds_Configuracoes_Padrao.Tables(0).Rows(0)("X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS").ToString
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracoes_Padrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Dim Ds_Configuracoes_Faturamento As DataSet = New DataSet

            Ds_Configuracoes_Faturamento = Get_Configuracoes_Faturamento()

            If Ds_Configuracoes_Faturamento.Tables.Count > 0 Then
                If Ds_Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Informar_Data_Conferencia = Ds_Configuracoes_Faturamento.Tables(0).Rows(0)("X_INFORMAR_DATA_CONFERENCIA_ENTREGA").ToString
                End If
            End If

            ' Conference mode enables product entry and shows the collector count, difference and
            ' clear-count columns. Otherwise they stay hidden and disabled.
            If X_Conferencia = True Then
                lab_Produto.Enabled = True
                lbl_Produto.Enabled = True
                txt_Produto.Enabled = True
                Me.dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = True
                Me.dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = True
                Me.dgv_Produtos.Columns("BTN_LIMPAR_QTDC").Visible = True
            Else
                lab_Produto.Enabled = False
                lbl_Produto.Enabled = False
                txt_Produto.Enabled = False
                Me.dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = False
                Me.dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = False
                Me.dgv_Produtos.Columns("BTN_LIMPAR_QTDC").Visible = False
            End If

            ' The not-in-note panel starts hidden; txt_Produto_Validating shows it when a scanned
            ' product has no line in the grid.
            Me.pnlConferencia.Visible = False
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved form configuration again once the form is visible, then maximizes it.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Conferencia_Entrega_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured search key so the click runs the same KeyDown branch as the shortcut.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The delivery button goes straight to Executa_Entrega with the default X_Ocultar_Conferido =
    ''' False.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Gerar_Arquivo.Click
        Call Executa_Entrega()
    End Sub

    ''' <summary>
    ''' Selects every pending row of this user directly in the database, replacing any unsaved
    ''' checkbox edits, then reloads both grids. In conference mode Executa_Entrega still deselects
    ''' lines whose count differs.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deselects every pending row of this user in the database and reloads both grids.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        Call Procedures.ComFocus(Me, txt_NrDocumento, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        Call Procedures.SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' Numeros takes and returns a character code, and the returned code replaces the typed
        ' key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrDocumento.KeyDown
        Try
            ' The field-search key opens the same document search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_NrDocumento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed number in both note sources. When exactly one matches, it sets Tag to
    ''' that note's origin, shows the customer and loads the document. Several matches open the
    ''' search form instead, and no match cancels the focus change. The lookup is skipped while the
    ''' text equals txt_DescCampo.
    ''' </summary>
    Private Sub txt_NrDocumento_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento.Validating
        Try
            If txt_NrDocumento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_NrDocumento.Text = ""
            Else
                If txt_NrDocumento.Text <> txt_DescCampo Then
                    If IsNumeric(txt_NrDocumento.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento."
                        Application.DoEvents()

                        Dim TbDocumento As ADODB.Recordset = New ADODB.Recordset, Ds_SQL As String = ""

                        With TbDocumento
                            .ActiveConnection = CnBanco
                            .CursorLocation = 3

                            ' The UNION tags each source with CD_ORIGEM, 0 for sales invoices and
                            ' 1 for emitted notes. Only the emitted-note part carries the
                            ' X_EXIBIR_CONFERENCIA_ENTREGA and branch and company terms.
                            Ds_SQL = "SELECT DS_CLIENTE,                0 AS CD_ORIGEM FROM DBO.SEL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & txt_NrDocumento.Text & " " &
                                     "UNION " &
                                     "SELECT DS_ENTIDADE AS DS_CLIENTE, 1 AS CD_ORIGEM FROM DBO.SEL_NOTAS_EMITIDAS    WHERE NR_DOCUMENTO = " & txt_NrDocumento.Text & " AND X_EXIBIR_CONFERENCIA_ENTREGA = 1" &
                                     "AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & "" ' Preenche a string com o texto para consulta

                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDocumento, Ds_SQL)

                            Ds_SQL = String.Empty

                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                                e.Cancel = True
                            Else
                                ' When the number exists in more than one place, frm_Nome with the
                                ' _NF suffix names the caller to the search form. Get_Documento
                                ' below then runs with whatever Tag holds after the search.
                                If .RecordCount > 1 Then
                                    frm_Nome = Me.Name & "_NF"

                                    Call Centra_Pesquisa(frm_PesqNotas_Faturamento_Outras, "", False, False)
                                Else
                                    ' Tag carries the origin on to the Select Case branches in
                                    ' Get_Documento, Carrega_Grid_Entregues and Relatorio.
                                    Me.Tag = !CD_ORIGEM.Value
                                    lbl_NrDocumento.Text = !DS_CLIENTE.Value

                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "", ErrorIconAlignment.MiddleLeft)

                                    txt_Produto.Focus()
                                End If

                                Call Get_Documento()
                            End If

                            .Close()
                        End With

                        TbDocumento = Nothing
                    Else
                        lbl_NrDocumento.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the note search and then reloads the document whatever the search returned;
    ''' Get_Documento itself rejects a non-numeric number.
    ''' </summary>
    Private Sub btn_NrDocumento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_NrDocumento.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqNotas_Faturamento_Outras, "", False, False)
            Call Get_Documento()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.GotFocus
        Call Procedures.ComFocus(Me, txt_Serie, "Código da Série da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_Serie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.LostFocus
        Call Procedures.SemFocus(Me, txt_Serie, 1)
    End Sub

    Private Sub txt_Serie_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts only a series that is active for the current branch and company. A non-numeric entry
    ''' is cleared without an error, which leaves the series out of the filters.
    ''' </summary>
    Private Sub txt_Serie_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            If txt_Serie.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número da Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Serie.Text = ""
            Else
                If IsNumeric(txt_Serie.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série."
                    Application.DoEvents()

                    Dim TbSerie As ADODB.Recordset = New ADODB.Recordset, Ds_SQL As String
                    With TbSerie
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3

                        Ds_SQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1" ' Preenche a string com o texto para consulta

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbSerie, Ds_SQL)

                        Ds_SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        Else
                            lbl_Serie.Text = !DS_SERIE.Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With

                    TbSerie = Nothing
                Else
                    lbl_Serie.Text = ""
                    txt_Serie.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Serie.Click
        Try
            frm_Nome = Me.Name

            ' Opens the series search form, with frm_Nome naming this form as caller.
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the pending grid refreshes the delivered grid for the current document number.
    ''' </summary>
    Private Sub dgv_Produtos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Produtos.Click
        If dgv_Produtos.Rows.Count > 0 Then
            Call Carrega_Grid_Entregues()
        End If
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Handles one scan. It finds the material by code, barcode or identification, picks its line
    ''' in the pending grid, adds the quantity to that line's collector count in the temporary table
    ''' and recomputes the difference. Importar_Produtos_Coletor calls it once per unit read from
    ''' the file, and while importing, misses are logged in tv_Inconsistencias.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' The whole lookup is skipped while the text equals txt_DescCampo; the import clears
            ' that variable after each file line.
            If txt_Produto.Text <> txt_DescCampo Then
                If IsNumeric(txt_Produto.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    Application.DoEvents()

                    Dim TbProduto As ADODB.Recordset = New ADODB.Recordset, Ds_SQL As String = ""
                    Dim Nr_IndiceCalculo As String

                    With TbProduto
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3

                        ' A material belongs to the branch when CD_FILIAL_MATERIAL is NULL, equals
                        ' the branch code or holds it in a semicolon list. With branch 3, the
                        ' values 3, 1;3, 3;5 and 1;3;5 all match.
                        Ds_SQL = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbProduto, Ds_SQL)

                        Ds_SQL = String.Empty

                        ' The query is rerun with extra OR terms from
                        ' Get_Materiais_Codigo_Identificacao only when the linked-identification
                        ' setting is on and the first lookup found nothing. The recordset is
                        ' closed first because Abrir_RecordSet reopens it.
                        If X_Pesquisa_Cod_Identificacao_Vinculado Then
                            If .RecordCount = 0 Then
                                If .State = 1 Then
                                    .Close()
                                End If

                                Ds_SQL = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbProduto, Ds_SQL)

                                Ds_SQL = String.Empty
                            End If
                        End If

                        ' An unknown product is reported on the field and, during an import, added
                        ' to the inconsistency tree. The first miss also writes a heading and a
                        ' blank line, and each miss adds its code and a blank line.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                            If X_Importou_Coletor = True Then
                                If tv_Inconsistencias.Nodes.Count <= 0 Then
                                    tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                                    tv_Inconsistencias.Nodes.Add("")
                                    tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                    tv_Inconsistencias.Nodes.Add("")
                                Else
                                    tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                    tv_Inconsistencias.Nodes.Add("")
                                End If
                            End If

                            txt_Produto.Text = ""
                            lbl_Produto.Text = ""
                            txt_Produto.Focus()

                            ' Cancelling keeps focus in txt_Produto for typed entries; the import
                            ' loop does not read Cancel.
                            e.Cancel = True
                        Else
                            ' The weight index is read here and later scales the count when it is
                            ' positive.
                            Nr_IndiceCalculo = CDbl(!NR_INDICE_CALCULO_QUANTIDADE_PESO.Value)

                            ' The box now shows the catalog code, so the inconsistency messages
                            ' further down report CD_MATERIAL rather than the scanned text.
                            txt_Produto.Text = !CD_MATERIAL.Value
                            lbl_Produto.Text = !DS_MATERIAL.Value

                            Dim X_Seek As Boolean = False

                            ' A material on several lines fills them in order: the scan goes to the first of its
                            ' lines still short of its quantity, or to the first of them once all are full.
                            Dim Cd_Material = !CD_MATERIAL.Value
                            ' For example, a material on two lines with quantities 2 and 3 that
                            ' already have 2 and 1 counted: the first line is full, so the second
                            ' is chosen.
                            Dim Linhas_Material = dgv_Produtos.Rows.Cast(Of DataGridViewRow)().Where(Function(Linha) Linha.Cells("CD_MATERIAL").Value = Cd_Material).ToList()
                            Dim Linha_Conferida = If(Linhas_Material.FirstOrDefault(Function(Linha) Linha.Cells("NR_QUANTIDADE_COLETOR").Value < Linha.Cells("NR_QUANTIDADE").Value), Linhas_Material.FirstOrDefault())

                            ' The loop finds the chosen row by reference to get its index. When
                            ' the material has no line, Linha_Conferida is Nothing, no row matches
                            ' and X_Seek stays False.
                            For X_Cont As Long = 0 To dgv_Produtos.RowCount - 1
                                If dgv_Produtos.Rows(X_Cont) Is Linha_Conferida Then
                                    X_Seek = True

                                    ' The count starts at 1. When typing is configured or the
                                    ' toggle button is checked,
                                    ' frm_Conferencias_Produtos_Quantidades opens before
                                    ' lbl_NrQuantidade is read.
                                    lbl_NrQuantidade.Text = 1

                                    If X_Digitar_Quantidade = True Or btn_Digitar_Quantidade.Checked = True Then
                                        frm_Chamou = Me.Name
                                        Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos_Quantidades)
                                    End If

                                    ' A non-numeric entry becomes 0 and is then rejected by the
                                    ' zero check. Both rejections close the recordset before
                                    ' leaving.
                                    If IsNumeric(lbl_NrQuantidade.Text) = False Then
                                        lbl_NrQuantidade.Text = 0
                                    End If

                                    If lbl_NrQuantidade.Text <= 0 Then
                                        MsgBox("Quantidade deve ser Maior que Zero!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                        If txt_Produto.Enabled = True Then
                                            txt_Produto.Focus()
                                        End If
                                        .Close()
                                        Exit Sub
                                    End If

                                    ' Counts above 99999 are rejected before the weight index is
                                    ' applied.
                                    If lbl_NrQuantidade.Text > 99999 Then
                                        MsgBox("Quantidade Máxima Permitida: 99.999,00", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                        If txt_Produto.Enabled = True Then
                                            txt_Produto.Focus()
                                        End If
                                        .Close()
                                        Exit Sub
                                    End If

                                    ' A positive index scales the count; for example, index 0.5
                                    ' with 4 units adds 2. An index of 0 leaves the count
                                    ' unchanged.
                                    If Nr_IndiceCalculo > 0 Then
                                        lbl_NrQuantidade.Text = Nr_IndiceCalculo * lbl_NrQuantidade.Text
                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                                    Application.DoEvents()

                                    ' The count is added to the stored one rather than replacing
                                    ' it, and X_GERAR is set so the line is selected. The row is
                                    ' matched by material, user and the chosen line's CD_ITEM.
                                    Dim Sql As String = String.Format("UPDATE TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1, NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + {0} WHERE CD_MATERIAL = {1} AND CD_USUARIO = {2} AND CD_ITEM = {3}",
                                                                     Replace(CDbl(lbl_NrQuantidade.Text), ",", "."),
                                                                     .Fields("CD_MATERIAL").Value,
                                                                     Codigo_Usuario,
                                                                     dgv_Produtos.Rows(X_Cont).Cells("CD_ITEM").Value)
                                    CnBanco.Execute(Sql)

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                                    Application.DoEvents()

                                    ' The difference is recomputed from the new total. For
                                    ' example, quantity 5 with collector 2 gives 3, a complete
                                    ' line gives 0, and overcounting gives a negative value.
                                    Sql = String.Format("UPDATE TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE - NR_QUANTIDADE_COLETOR WHERE CD_MATERIAL = {0} AND CD_USUARIO = {1} AND CD_ITEM = {2}",
                                                        .Fields("CD_MATERIAL").Value,
                                                        Codigo_Usuario,
                                                        dgv_Produtos.Rows(X_Cont).Cells("CD_ITEM").Value)
                                    CnBanco.Execute(Sql)

                                    Exit For
                                End If
                            Next X_Cont

                            ' A material absent from the note's lines shows pnlConferencia and
                            ' locks txt_Produto until btnHabilitarProduto re-enables it.
                            If X_Seek = False Then
                                pnlConferencia.Visible = True
                                txt_Produto.Enabled = False
                                lbl_Produto.Text = String.Empty
                            End If

                            If X_Importou_Coletor = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto Existe na Conferência."
                                Application.DoEvents()

                                ' During an import, a catalog product with no temporary row for
                                ' this user is logged as an inconsistency, which then makes
                                ' Executa_Entrega refuse delivery.
                                If Busca_Count("TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA", "CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value) <= 0 Then
                                    If tv_Inconsistencias.Nodes.Count <= 0 Then
                                        tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                                        tv_Inconsistencias.Nodes.Add("")
                                        tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                        tv_Inconsistencias.Nodes.Add("")
                                    Else
                                        tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                        tv_Inconsistencias.Nodes.Add("")
                                    End If
                                End If
                            End If

                            ' Reloads the grid so the new count and row color show; during an
                            ' import the loading indicator is left to Importar_Produtos_Coletor.
                            Call Carrega_Grid()

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                            txt_Produto.Text = ""
                            txt_Produto.Focus()
                        End If

                        .Close()
                    End With

                    TbProduto = Nothing
                Else
                    lbl_Produto.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Produtos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick
        ' The clear-count button undoes one item. It resets the delivery fields of its control
        ' row, matched by item id and typed document number. It then sets this user's collector
        ' count for the item back to 0 and the difference back to the full quantity.
        If e.RowIndex >= 0 AndAlso dgv_Produtos.Columns(e.ColumnIndex).Name = "BTN_LIMPAR_QTDC" Then
            Dim X_CD_ID_ITEM As Long = 0
            If IsNumeric(dgv_Produtos.Rows(e.RowIndex).Cells("CD_ID_ITEM").Value) Then
                X_CD_ID_ITEM = dgv_Produtos.Rows(e.RowIndex).Cells("CD_ID_ITEM").Value

                Dim Cmd_Limpar As New ADODB.Command
                Cmd_Limpar.ActiveConnection = CnBanco
                Cmd_Limpar.CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET X_ENTREGUE = 0, CD_USUARIO_ENTREGOU = NULL, DT_ENTREGA = NULL WHERE CD_ID_ITEM = ? AND NR_DOCUMENTO = ?"
                Cmd_Limpar.Parameters.Append(Cmd_Limpar.CreateParameter("CD_ID_ITEM", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, X_CD_ID_ITEM))
                ' ADO needs a positive size for a variable-length parameter, so an empty document
                ' number still gets size 1.
                Cmd_Limpar.Parameters.Append(Cmd_Limpar.CreateParameter("NR_DOCUMENTO", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_NrDocumento.Text)), Me.txt_NrDocumento.Text))
                Cmd_Limpar.Execute()

                CnBanco.Execute("UPDATE DBO.TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA SET NR_QUANTIDADE_COLETOR = 0, NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE WHERE CD_ID_ITEM = " & X_CD_ID_ITEM & " AND CD_USUARIO = " & Codigo_Usuario)

                X_CD_ID_ITEM = 0
            End If

            ' The grid is reloaded on any click in the button column, even when the row had no
            ' numeric item id.
            Call Carrega_Grid()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a collector text file and imports it; cancelling the dialog does nothing.
    ''' </summary>
    Private Sub btn_Localizar_Arquivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Localizar_Arquivo.Click
        Try
            Dim Ofd_listar_arq As New OpenFileDialog
            Dim Ds_Arquivo As String

            With Ofd_listar_arq
                .Title = "Selecione o Arquivo"
                .InitialDirectory = "C:\Coletor"
                .Filter = "Arquivo Coletor (*.txt*) |*.txt*"

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Ds_Arquivo = Ofd_listar_arq.FileName
                    Call Importar_Produtos_Coletor(Ds_Arquivo)
                End If
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replays a collector file as scans: each line gives a code and a count, and
    ''' txt_Produto_Validating runs once per unit. Import mode stays on afterwards, so later typed
    ''' misses are still logged until Get_Documento resets it. At the end the inconsistency panel
    ''' replaces the delivered grid if anything was logged.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(ByVal Ds_Arquivo As String)
        Try
            If System.IO.File.Exists(Ds_Arquivo) = False Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Pergunta se deseja confirmar a importação do arquivo.
            If MsgBox("Confirma Conferência do Arquivo?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Me.tv_Inconsistencias.Nodes.Clear()
            Me.pn_Inconsistencias.Visible = False

            X_Importou_Coletor = True ' Ativa a variável pois o usuário optou por importar as informações do arquivo coletor de dados.

            Dim X_StreamReader As System.IO.StreamReader
            ' The reader is closed in the Finally block even when a line fails to parse.
            X_StreamReader = System.IO.File.OpenText(Ds_Arquivo)
            Try

                Dim X_CodBarra As String = ""
                Dim X_Qtde As String = ""

                Dim X_ReadLine As String
                X_ReadLine = X_StreamReader.ReadLine()

                ' One CancelEventArgs is reused for every simulated Validating call.
                Dim e As New System.ComponentModel.CancelEventArgs

                Do While X_ReadLine IsNot Nothing
                    ' Comma lines are code,quantity, so 1234,3 gives code 1234 and 3 units. The
                    ' quantity's dot is turned into a comma before CDbl.
                    If X_ReadLine.Contains(",") Then
                        Dim X_Replace() As String

                        X_Replace = Split(X_ReadLine, ",")

                        X_CodBarra = X_Replace(0)
                        X_Qtde = X_Replace(1)
                        X_Qtde = CDbl(Replace(X_Qtde, ".", ","))
                    Else
                        ' Other lines are fixed-width: the first 4 characters hold the quantity
                        ' with spaces removed, and the next 13 hold the code. For example, three
                        ' spaces then 2 gives 2 units.
                        X_Qtde = Replace(Mid(X_ReadLine, 1, 4), " ", "")

                        X_CodBarra = Mid(X_ReadLine, 5, 13)
                    End If

                    ' Each unit becomes a separate scan, so it passes through the same line choice
                    ' and quantity rules as a typed code. A quantity of 0 runs the loop zero times
                    ' and skips the line.
                    For i As Long = 0 To X_Qtde - 1
                        Me.txt_Produto.Text = X_CodBarra
                        Call txt_Produto_Validating(Me, e)
                    Next i

                    ' Cleared after each line so the comparison at the start of
                    ' txt_Produto_Validating sees an empty value for the next code.
                    txt_DescCampo = ""
                    X_ReadLine = X_StreamReader.ReadLine()
                Loop

            Finally
                X_StreamReader.Close()
            End Try

            ' Any logged miss swaps the delivered grid for the inconsistency panel, the same state
            ' Get_Documento later undoes.
            If Me.tv_Inconsistencias.Nodes.Count <= 0 Then
                Me.pn_Inconsistencias.Visible = False
                dgv_Produtos_Entregues.Visible = True
                lab_Produtos_Entregues.Visible = True
            Else
                Me.pn_Inconsistencias.Visible = True
                dgv_Produtos_Entregues.Visible = False
                lab_Produtos_Entregues.Visible = False
            End If

            Call Loading_Fim(False)

            Application.DoEvents()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the lock set when a scanned material had no line in the note.
    ''' </summary>
    Private Sub btnHabilitarProduto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHabilitarProduto.LinkClicked
        txt_Produto.Enabled = True
        pnlConferencia.Visible = False
    End Sub

End Class
